' Provides xlSubscribeToText, a constant that resolves to the integer -4158 when accessed without
' arguments on an ExcelXlSubscribeToFormatType subject. The class is exported for MEF as an
' IElementResolver, and InitializeMetadata registers its one action with the Constant attribute.
' The action's CanHandle requires Has0Params, and its Execute stores the IntegerType result on the
' accessor, flags it resolved and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSubscribeToTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result ids as xlSubscribeToPicture; only the name, id and number
            ' differ.
            MyBase.New("noparam", attributes, [ExcelXlSubscribeToFormatType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Example: xlSubscribeToText evaluates to a Result of -4158 typed IntegerType.
            Dim r As Result = IntegerType.Result(-4158)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSubscribeToText"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlSubscribeToFormatType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' The segment after the parent id excel.xlsubscribetoformat is the lowercase name.
            Return "excel.xlsubscribetoformat.xlsubscribetotext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A shared generic constant key, not a name-specific one.
            Return "constant"
        End Get
    End Property

#End Region
End Class
