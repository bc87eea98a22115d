' Resolves the XlArrowHeadStyle element from an ExcelType.Id subject into a Result tagged
' ExcelXlArrowHeadStyleType.Id. Once exported to MEF, the resolver lists a single action_noparam,
' which InitializeMetadata adds to _actions. CanHandle accepts the call only when the accessor
' reports zero parameters. Execute then stores and returns a Result that has no value, only its
' type id. The arrow-head style constants, such as xlArrowHeadStyleOpenResolver, declare this type
' id as their subject.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlArrowHeadStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlArrowHeadStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result id is repeated as the last argument to the action's base constructor, and
            ' the two must agree.
            Return ExcelXlArrowHeadStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlarrowheadstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlarrowheadstyle"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlArrowHeadStyleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result is set apart only by its TypeId; scope, context and resolver are not read
            ' at all.
            Dim elementResult = New Result()
            elementResult.TypeId = ExcelXlArrowHeadStyleType.Id

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
