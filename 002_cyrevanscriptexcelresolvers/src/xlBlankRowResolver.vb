' Adds the constant xlBlankRow, evaluated without arguments on an ExcelXlTableStyleElementTypeType
' subject, yielding the integer 19. Exported through MEF as an IElementResolver, it registers one
' Constant-flagged action in InitializeMetadata. That action's CanHandle requires zero parameters,
' and its Execute builds the value with IntegerType.Result, stores it on the accessor, marks it
' resolved and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlBlankRowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id must match SubjectTypeIds, and the result id must match
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, [ExcelXlTableStyleElementTypeType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns False whenever the access carries arguments.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Example: accessing xlBlankRow gives a Result holding 19 with IntegerType as its
            ' type.
            Dim r As Result = IntegerType.Result(19)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlBlankRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlTableStyleElementTypeType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' The prefix excel.xltablestyleelementtype groups this constant with its subject type.
            Return "excel.xltablestyleelementtype.xlblankrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId forwards to the shared Id, so both report the same string.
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
