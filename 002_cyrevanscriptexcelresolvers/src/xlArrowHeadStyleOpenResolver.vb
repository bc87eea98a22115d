' Exposes xlArrowHeadStyleOpen as an integer constant on values typed
' ExcelXlArrowHeadStyleType.Id, so it can follow the XlArrowHeadStyle element. The exported
' resolver holds one action_noparam, added to _actions by InitializeMetadata and flagged Constant.
' When the accessor has no parameters, Execute returns IntegerType.Result(2), first storing it on
' the accessor and marking it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrowHeadStyleOpenResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArrowHeadStyleOpen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlArrowHeadStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id joins the parent id excel.xlarrowheadstyle with the lowercased Name.
            Return "excel.xlarrowheadstyle.xlarrowheadstyleopen"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id ExcelXlArrowHeadStyleType.Id repeats SubjectTypeIds above; the result
            ' id repeats ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlArrowHeadStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 2 is a fixed literal, and Execute reads nothing from the accessor before overwriting
            ' its result.
            Dim elementResult = IntegerType.Result(2)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
