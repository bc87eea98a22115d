' Resolves the name XlActionType on an Excel subject into a value typed ExcelXlActionTypeType that
' carries no number of its own. MEF finds the class through its IElementResolver export, and
' InitializeMetadata registers its one action, which handles only references without arguments.
' Its result type id is the subject type id of the xlActionTypeDrillthrough, Report, Rowset and
' Url resolvers, so scripts reach those constants through this step.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class XlActionTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attributes are None, not Constant, because Execute yields only a type marker and no
        ' fixed value.
        Dim p1 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(p1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlActionType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlActionTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlactiontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlActionTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlactiontype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two arguments must match SubjectTypeIds and ResultTypeIds above, so change
            ' them together.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlActionTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A reference that carries any argument fails here and is not taken by this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only typeId is set on the new Result, so the next resolver in a chain sees the
            ' ExcelXlActionTypeType subject and nothing else. The result is stored on accessor and
            ' marked resolved before it is returned, so both routes give the same object.
            Dim result As New Result
            result.typeId = ExcelXlActionTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
