' Resolves the name XlCreator on the Excel subject type into a value typed as the creator type.
' The argument-free action returns a Result that holds only that type id. The same id is the
' subject type of xlCreatorCode, so this resolver is the group that constant attaches to.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "xlCreator"
<Export(GetType(IElementResolver))>
Public Class XlCreatorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Flagged None, like the other group resolvers, not Constant.
        Dim act As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlCreator"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCreatorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcreator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcreator"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids must match SubjectTypeIds and ResultTypeIds of the outer
            ' class.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result carries just TypeId and no value.
            Dim res As New Result
            res.TypeId = ExcelXlCreatorType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
