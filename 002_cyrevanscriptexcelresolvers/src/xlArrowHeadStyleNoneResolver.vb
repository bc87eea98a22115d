' Defines the constant xlArrowHeadStyleNone, which turns an ExcelXlArrowHeadStyleType.Id subject
' into an integer. Export makes MEF register the resolver. InitializeMetadata adds a single
' Constant-flagged action_noparam. CanHandle checks only the accessor's Has0Params. Execute
' produces IntegerType.Result(-4142), keeps it on the accessor with resolved set to True, and
' returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrowHeadStyleNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        ' The resolver exposes no other action, so any use of this constant must come without
        ' parameters.
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArrowHeadStyleNone"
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
            Return "excel.xlarrowheadstyle.xlarrowheadstylenone"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every arrow-head style constant resolver returns this same constant image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlArrowHeadStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' -4142 is the only negative literal among the arrow-head style constants; the others
            ' use 2 through 5.
            Dim elementResult = IntegerType.Result(-4142)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
