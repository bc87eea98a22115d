' Implements xlArrowHeadWidthMedium, an integer constant whose subject type is
' ExcelXlArrowHeadWidthType.Id. The resolver is an MEF-exported IElementResolver. Its
' InitializeMetadata adds one action_noparam with the Constant attribute to the inherited _actions
' list. Execute runs after CanHandle finds no parameters, and it stores and returns
' IntegerType.Result(-4138).
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrowHeadWidthMediumResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArrowHeadWidthMedium"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the arrow-head width type, not the length type used by
            ' xlArrowHeadLengthMediumResolver.
            Return ExcelXlArrowHeadWidthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id nests the constant under excel.xlarrowheadwidth.
            Return "excel.xlarrowheadwidth.xlarrowheadwidthmedium"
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
            MyBase.New("noparam", attributes, ExcelXlArrowHeadWidthType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlArrowHeadLengthMediumResolver returns the same -4138, so the subject type is the
            ' only difference between the two.
            Dim elementResult = IntegerType.Result(-4138)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
