' Supplies xlAtTop, a constant reached without arguments from an ExcelXlSubtototalLocationTypeType
' subject, whose value is the integer 1. The class is exported for MEF as an IElementResolver, and
' its only action is registered in InitializeMetadata with the Constant attribute. CanHandle
' accepts that action only when no parameters are given, and Execute places the IntegerType result
' on the accessor and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlAtTopResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject as xlAtBottom; the two differ only in name, id and the returned number.
            MyBase.New("noparam", attributes, [ExcelXlSubtototalLocationTypeType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' xlAtTop(1), or any other call with arguments, yields False here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The result is stored before the flag is set, and the returned object is the one
            ' stored on the accessor.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAtTop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlSubtototalLocationTypeType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Formed from the parent id excel.xlsubtototallocationtype.
            Return "excel.xlsubtototallocationtype.xlattop"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#End Region
End Class
