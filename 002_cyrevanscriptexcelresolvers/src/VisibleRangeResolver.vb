' Exposes the read-only VisibleRange of Excel panes and windows as a range-typed script element.
' Unlike the other resolvers in this document, it derives from AbstractExcelCollectionResolver.
' InitializeMetadata registers one getter action per subject type, and each action accepts only
' its own subject type id. The matching action reads VisibleRange from the wrapped object and
' wraps it as an ExcelRangeType result, so the result carries the range type id declared in
' ResultTypeIds. Neither action looks at parameters on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Excel VisibleRange element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class VisibleRangeResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' The pane and window actions test different type ids, so at most one accepts a given
        ' accessor, and registration order does not decide between them.
        Dim acc = New action_pane_visiblerange(ResolverActionAttributes.getter)
        _actions.Add(acc)
        Dim acc2 = New action_window_visiblerange(ResolverActionAttributes.getter)
        _actions.Add(acc2)
    End Sub

    Public Class action_pane_visiblerange
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A window subject is refused here and handled by action_window_visiblerange instead.
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim r = obj.VisibleRange
            ' Wrapping with ExcelRangeType rather than ObjectType gives the result the range type
            ' id, matching ResultTypeIds.
            accessor.result = ExcelRangeType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_window_visiblerange
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim r = obj.VisibleRange
            ' This is the same wrapping as in the pane action, so both subject types yield results
            ' of one type.
            accessor.result = ExcelRangeType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "VisibleRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Lists the pane id, then a comma, then the window id, in the same order in which
            ' InitializeMetadata registers the two actions.
            Return ExcelPaneType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Evaluates to "excel.visiblerange", the string TypeId also returns.
            Return "excel." & "visiblerange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "visiblerange"
        End Get
    End Property
End Class
