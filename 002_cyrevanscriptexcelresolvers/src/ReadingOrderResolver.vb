' Exposes the integer ReadingOrder property of nine Excel subject types to the script engine, for
' both reading and writing: axis title, chart title, data label, data labels, display unit label,
' range, style, text frame and tick labels. During InitializeMetadata, the MEF-exported resolver
' registers one nested action per subject type in _actions, and SubjectTypeIds lists the matching
' nine type ids. Each action's CanHandle accepts the accessor only when the previous result
' carries that action's own type id. Execute then either writes the accessor's integer value into
' the subject's ReadingOrder and passes the subject on, or reads ReadingOrder and wraps it with
' IntegerType.Result. The nine actions share identical logic and differ only in key and type id.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ReadingOrderResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Every action here is built with Nothing attributes. Adding a subject type means adding a
    ''' nested class, an entry in SubjectTypeIds, and a registration alongside these nine.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_axistitle_readingorder As New action_axistitle_readingorder(Nothing)
        _actions.Add(action_axistitle_readingorder)
        Dim action_charttitle_readingorder As New action_charttitle_readingorder(Nothing)
        _actions.Add(action_charttitle_readingorder)
        Dim action_datalabel_readingorder As New action_datalabel_readingorder(Nothing)
        _actions.Add(action_datalabel_readingorder)
        Dim action_datalabels_readingorder As New action_datalabels_readingorder(Nothing)
        _actions.Add(action_datalabels_readingorder)
        Dim action_displayunitlabel_readingorder As New action_displayunitlabel_readingorder(Nothing)
        _actions.Add(action_displayunitlabel_readingorder)
        Dim action_range_readingorder As New action_range_readingorder(Nothing)
        _actions.Add(action_range_readingorder)
        Dim action_style_readingorder As New action_style_readingorder(Nothing)
        _actions.Add(action_style_readingorder)
        Dim action_textframe_readingorder As New action_textframe_readingorder(Nothing)
        _actions.Add(action_textframe_readingorder)
        Dim action_ticklabels_readingorder As New action_ticklabels_readingorder(Nothing)
        _actions.Add(action_ticklabels_readingorder)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReadingOrder"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The nine ids are joined with commas in the order the actions are registered; keep
            ' the two in step when adding or removing a subject.
            Return ExcelAxisTitleType.Id & "," & ExcelChartTitleType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelRangeType.Id & "," & ExcelStyleType.Id & "," & ExcelTextFrameType.Id & "," & ExcelTickLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result type covers all nine actions, since each read wraps ReadingOrder with
            ' IntegerType.Result.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.readingorder"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shared Id, so the same string is available with or without an instance.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "readingorder"
        End Get
    End Property

    ''' <summary>
    ''' Axis title action, keyed "axistitle" and matched against ExcelAxisTitleType.Id.
    ''' </summary>
    Public Class action_axistitle_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle compares only the previous result's TypeId; the resolver, scope and context
        ''' arguments are not consulted.
        ''' </summary>
        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
                Return True
            End If
            Return False

        End Function
        ''' <summary>
        ''' Trace of a write: when a script assigns readingorder on an axis title, isSettingValue is
        ''' True. integerVal goes through ScriptUtils.UndoubleQuotes into a String and is written to
        ''' the subject's ReadingOrder. The accessor's result is then set back to the axis title, so
        ''' further members resolve against it.
        ''' </summary>
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' A plain read takes the current ReadingOrder from the same object and wraps it as
                ' an integer result.
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Chart title action, with the same logic, accepting only ExcelChartTitleType.Id subjects.
    ''' </summary>
    Public Class action_charttitle_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The key "charttitle" and the subject and result type ids go to the
            ' ElementResolverAction constructor; attributes is whatever InitializeMetadata passes,
            ' which is Nothing in this file.
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                ' Returning the previous result rather than the new value lets a write on a chart
                ' title be followed by further member access on that same title.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Handles a single data label subject under the key "datalabel"; the datalabels action that
    ''' follows checks its own separate type id.
    ''' </summary>
    Public Class action_datalabel_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Writes and reads both go through accessor.prev.result.Obj, so both branches rely on
            ' that object exposing a ReadingOrder member.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Data labels action, keyed "datalabels" and matched against ExcelDataLabelsType.Id.
    ''' </summary>
    Public Class action_datalabels_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A write resolves to the data labels subject itself, while a read resolves to an
            ' IntegerType result, so what the accessor holds afterwards depends on the branch
            ' taken.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Display unit label action, keyed "displayunitlabel".
    ''' </summary>
    Public Class action_displayunitlabel_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' isSettingValue alone picks the branch; accessor.value is consulted only when it is
            ' True.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Range action, keyed "range" and matched against ExcelRangeType.Id.
    ''' </summary>
    Public Class action_range_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False

        End Function
        ''' <summary>
        ''' Trace of a read: for an expression reading readingorder on a range, CanHandle has
        ''' already matched ExcelRangeType.Id and isSettingValue is False. The else branch then
        ''' reads obj.ReadingOrder and stores IntegerType.Result of it on the accessor, which is
        ''' also the return value.
        ''' </summary>
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Style action, keyed "style" and matched against ExcelStyleType.Id.
    ''' </summary>
    Public Class action_style_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' In both branches the return value and accessor.result are the same object, so
            ' callers may read either one.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Text frame action, keyed "textframe" and matched against ExcelTextFrameType.Id.
    ''' </summary>
    Public Class action_textframe_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The written value is taken from integerVal rather than any other member of
            ' accessor.value, so this branch relies on the assigned value having been placed
            ' there.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Tick labels action, keyed "ticklabels"; it is the last one registered in InitializeMetadata.
    ''' </summary>
    Public Class action_ticklabels_readingorder
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' As with the other eight actions, resolved is set to True on both paths, and a write
            ' hands back the tick labels subject rather than the new reading order.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.integerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadingOrder = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadingOrder
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class


End Class
