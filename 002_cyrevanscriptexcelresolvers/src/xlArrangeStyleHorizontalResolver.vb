' Defines the constant xlArrangeStyleHorizontal. It is read from a value typed
' ExcelXlArrangeStyleType.Id, such as the one XlArrangeStyleResolver returns, and it yields an
' integer. InitializeMetadata registers one action_noparam flagged
' ResolverActionAttributes.Constant. With no parameters, that action's Execute produces
' IntegerType.Result(-4128). Nothing from the scope, context or subject goes into the value.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrangeStyleHorizontalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArrangeStyleHorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlArrangeStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id places the constant under its parent id excel.xlarrangestyle, which is the
            ' same nesting that SubjectTypeIds expresses.
            Return "excel.xlarrangestyle.xlarrangestylehorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The tiled and vertical resolvers return this same key, whereas
            ' XlArrangeStyleResolver returns xlarrangestyle.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlArrangeStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' -4128 is a fixed literal, and the subject carried by the accessor is never read.
            Dim elementResult = IntegerType.Result(-4128)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
