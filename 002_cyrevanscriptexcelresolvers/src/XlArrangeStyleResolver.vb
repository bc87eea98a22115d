' Makes XlArrangeStyle available as a script element on subjects typed ExcelType.Id, and its
' result is tagged ExcelXlArrangeStyleType.Id. The Export attribute lets MEF discover the class as
' an IElementResolver. InitializeMetadata puts one action_noparam into the inherited _actions
' list. When the accessor has no parameters, that action's Execute builds an empty Result that
' carries only the type id. Constant resolvers such as xlArrangeStyleHorizontalResolver then take
' that id as their subject.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlArrangeStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is flagged None, while each arrange-style constant resolver flags its own
        ' action Constant.
        Dim noParamAction = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlArrangeStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlArrangeStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlarrangestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlarrangestyle"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here are the same pair that SubjectTypeIds and
            ' ResultTypeIds return above, so change them together.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlArrangeStyleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim elementResult = New Result()
            elementResult.TypeId = ExcelXlArrangeStyleType.Id

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
