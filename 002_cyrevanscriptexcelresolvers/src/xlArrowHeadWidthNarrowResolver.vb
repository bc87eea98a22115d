' Supplies xlArrowHeadWidthNarrow, a Constant-flagged integer element for subjects typed
' ExcelXlArrowHeadWidthType.Id. MEF picks the class up through its Export attribute.
' InitializeMetadata places a single action_noparam into _actions. When the accessor reports zero
' parameters, that action yields IntegerType.Result(1), records it in accessor.result, sets
' resolved and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrowHeadWidthNarrowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArrowHeadWidthNarrow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlArrowHeadWidthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id shares the excel.xlarrowheadwidth prefix with
            ' xlArrowHeadWidthMediumResolver's id.
            Return "excel.xlarrowheadwidth.xlarrowheadwidthnarrow"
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
            ' The base constructor gets the width type as its subject id and IntegerType.Id as its
            ' result id, matching the enclosing class's properties.
            MyBase.New("noparam", attributes, ExcelXlArrowHeadWidthType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1 is also what xlArrangeStyleTiledResolver and xlArrowHeadLengthShortResolver
            ' return, each under its own subject type.
            Dim elementResult = IntegerType.Result(1)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
