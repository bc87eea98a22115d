' Returns the integer constant xlArrowHeadStyleClosed when it is applied to a value typed
' ExcelXlArrowHeadStyleType.Id. That is the type XlArrowHeadStyleResolver yields from an
' ExcelType.Id subject. InitializeMetadata registers one action_noparam with the Constant
' attribute. Execute, reached only after CanHandle sees no parameters, builds
' IntegerType.Result(3), stores it, marks the accessor resolved and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrowHeadStyleClosedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArrowHeadStyleClosed"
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
            ' The id is built from the parent id excel.xlarrowheadstyle plus this constant's
            ' lowercased name.
            Return "excel.xlarrowheadstyle.xlarrowheadstyleclosed"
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
            ' The subject id passed here is the same ExcelXlArrowHeadStyleType.Id that
            ' SubjectTypeIds returns.
            MyBase.New("noparam", attributes, ExcelXlArrowHeadStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlArrowHeadLengthLongResolver also yields 3, under the length subject type.
            Dim elementResult = IntegerType.Result(3)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
