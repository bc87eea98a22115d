' Lets scripts read or assign the NumberFormat property on eleven kinds of Excel objects, exported
' through MEF as one IElementResolver. InitializeMetadata fills the inherited _actions list with
' one nested action per subject kind. Each action's CanHandle claims a step only when the previous
' step's result carries its own Excel type id, and its Execute then works late-bound on that
' result's Obj. A read wraps the current NumberFormat as a new result; a write stores the unquoted
' script value and hands back the previous result unchanged. SubjectTypeIds and ResultTypeIds list
' the same ids that the actions are built with.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class as an IElementResolver part, so a composition
''' container can discover it; without the attribute it would not be offered as that export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class NumberFormatResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the eleven actions, each built with Nothing for its attributes, in the same order
    ''' the ids appear in SubjectTypeIds. Each CanHandle tests a different type class's id, so the
    ''' registration order only decides which action is asked first.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_aboveaverage_numberformat(Nothing)
        _actions.Add(a0)

        Dim a1 As New action_cellformat_numberformat(Nothing)
        _actions.Add(a1)

        Dim a2 As New action_datalabel_numberformat(Nothing)
        _actions.Add(a2)

        Dim a3 As New action_datalabels_numberformat(Nothing)
        _actions.Add(a3)

        Dim a4 As New action_formatcondition_numberformat(Nothing)
        _actions.Add(a4)

        Dim a5 As New action_pivotfield_numberformat(Nothing)
        _actions.Add(a5)

        Dim a6 As New action_range_numberformat(Nothing)
        _actions.Add(a6)

        Dim a7 As New action_style_numberformat(Nothing)
        _actions.Add(a7)

        Dim a8 As New action_ticklabels_numberformat(Nothing)
        _actions.Add(a8)

        Dim a9 As New action_top10_numberformat(Nothing)
        _actions.Add(a9)

        ' Adding another subject kind takes a new nested action registered here plus its id
        ' appended to SubjectTypeIds; otherwise the list and the actions drift apart.
        Dim a10 As New action_uniquevalues_numberformat(Nothing)
        _actions.Add(a10)
    End Sub

    ''' <summary>
    ''' Display name only; TypeId carries the dotted identifier used elsewhere.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "NumberFormat"
        End Get
    End Property

    ''' <summary>
    ''' Builds one comma-separated list of the eleven subject type ids in registration order. Only
    ''' the last id has no trailing comma, so for ids a, b, …, k the text is "a,b,…,k" with no empty
    ''' final entry. The parentheses build each id-plus-comma pair before + joins them.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return (ExcelAboveAverageType.Id & ",") + _
                (ExcelCellFormatType.Id & ",") + _
                (ExcelDataLabelType.Id & ",") + _
                (ExcelDataLabelsType.Id & ",") + _
                (ExcelFormatConditionType.Id & ",") + _
                (ExcelPivotFieldType.Id & ",") + _
                (ExcelRangeType.Id & ",") + _
                (ExcelStyleType.Id & ",") + _
                (ExcelTickLabelsType.Id & ",") + _
                (ExcelTop10Type.Id & ",") + _
                (ExcelUniqueValuesType.Id)
        End Get
    End Property

    ''' <summary>
    ''' Two result kinds are listed because six actions wrap their reads with ObjectType.Result and
    ''' five with StringType.Result. A write returns the subject's own result instead, and that type
    ''' id is not in this list.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id & "," & StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.numberformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single key, unlike the comma-separated id lists above.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "numberformat"
        End Get
    End Property

    ''' <summary>
    ''' Belongs to the object group: the setter reads AnyVal and the getter wraps the format as an
    ''' ObjectType result, matching ObjectType.Id passed to the base constructor.
    ''' </summary>
    Public Class action_aboveaverage_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Base arguments, in order: a key string, the attributes (Nothing when created in
            ' InitializeMetadata), the subject type id that CanHandle also tests, and the result
            ' type id matching what the getter produces.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Dispatch rests only on the previous step's result type id; resolver, scope and
            ' context are not consulted.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' isSettingValue chooses between assignment and read, and both branches set resolved
            ' to True before returning.
            If accessor.isSettingValue Then
                ' AnyVal is taken rather than StrVal in this group; the text returned by
                ' ScriptUtils.UndoubleQuotes is held in a String before it reaches Excel.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim comObject = accessor.prev.result.Obj
                ' Late-bound call on the COM object. If Obj has no NumberFormat member or Excel
                ' rejects the text, the error propagates out of Execute, since nothing here
                ' catches it.
                comObject.NumberFormat = value
                ' A write yields the subject itself, not the new format, so a following step still
                ' works on the same Excel object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                ' The read always builds a fresh result around whatever NumberFormat holds at this
                ' moment; no value is cached between calls.
                Dim value = comObject.NumberFormat
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            ' In both branches the returned value and accessor.result are the same object.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read/write body and AnyVal/ObjectType pairing as the above-average action; only the
    ''' subject type id differs. A separate class is needed because CanHandle matches exactly one
    ''' id.
    ''' </summary>
    Public Class action_cellformat_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Starts the text group: the setter reads StrVal and the getter wraps the format with
    ''' StringType.Result, matching StringType.Id given to the base constructor.
    ''' </summary>
    Public Class action_datalabel_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal asks for the script value's string form before unquoting, unlike AnyVal
                ' in the object group.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                ' As with every setter here, the previous result is passed on unchanged so later
                ' steps keep the same data-label object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                ' Wrapped as a StringType result, so this read reports the text result kind listed
                ' in ResultTypeIds.
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Body identical to the data-label action. One assignment is made to whatever object Obj
    ''' holds, with no loop over items here.
    ''' </summary>
    Public Class action_datalabels_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Object group, keyed on the format-condition type id. The getter returns ObjectType.Result
    ''' just like the range and top-ten actions.
    ''' </summary>
    Public Class action_formatcondition_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Text group, keyed on the pivot-field type id; reads come back through StringType.Result.
    ''' </summary>
    Public Class action_pivotfield_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Object group. A write is a single late-bound assignment to the range object as a whole, not
    ''' one per cell.
    ''' </summary>
    Public Class action_range_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                ' The read is wrapped with ObjectType.Result, not StringType.Result, matching the
                ' ObjectType.Id passed to the base constructor.
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Text group, keyed on the style type id; same StrVal setter and StringType getter as the
    ''' data-label actions.
    ''' </summary>
    Public Class action_style_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Text group, keyed on the tick-labels type id.
    ''' </summary>
    Public Class action_ticklabels_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Object group, keyed on the top-ten type id; the body is the same as the range action's.
    ''' </summary>
    Public Class action_top10_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Last action registered and last id in SubjectTypeIds, which is why that id carries no
    ''' trailing comma there. Object group.
    ''' </summary>
    Public Class action_uniquevalues_numberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim comObject = accessor.prev.result.Obj
                comObject.NumberFormat = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim comObject = accessor.prev.result.Obj
                Dim value = comObject.NumberFormat
                ' Like the other object-group reads, this wraps the raw COM value with
                ' ObjectType.Result.
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
