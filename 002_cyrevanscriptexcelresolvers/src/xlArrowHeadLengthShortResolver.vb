' Implements xlArrowHeadLengthShort, a Constant-flagged integer element that applies to
' ExcelXlArrowHeadLengthType.Id subjects. MEF discovers the resolver through its Export attribute,
' and InitializeMetadata places a single action_noparam in _actions. If the accessor reports zero
' parameters, Execute returns IntegerType.Result(1). It also keeps the result on the accessor and
' sets resolved to True.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrowHeadLengthShortResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name keeps the mixed case, while Id and TypeId use the lowercase dotted form.
            Return "xlArrowHeadLengthShort"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlArrowHeadLengthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlarrowheadlength.xlarrowheadlengthshort"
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
            ' The result id here, IntegerType.Id, must stay equal to ResultTypeIds of the outer
            ' class.
            MyBase.New("noparam", attributes, ExcelXlArrowHeadLengthType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The literal 1 is shared with xlArrangeStyleTiledResolver and
            ' xlArrowHeadWidthNarrowResolver under other subject types.
            Dim elementResult = IntegerType.Result(1)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
