' Exposes a script-level "Text" element that reads or writes the Text member of thirteen subject
' types, each served by its own nested action class. InitializeMetadata creates one instance of
' every action and registers it in _actions, first attaching parameter descriptions to the two
' actions that take arguments. When a script step follows a value, each action's CanHandle
' compares the type id of the previous step's result with the single subject type it serves.
' Execute then works on that result's Obj, stores a typed result back on the accessor and marks it
' resolved. Most actions tell assignment apart from reading, while the comment, range and
' worksheet-function actions only read, and two of those pass parsed arguments to Text.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it by that interface.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Builds the action list the resolver works with; each action is created and, where it takes
  ''' arguments, given its parameter descriptions before it is added to _actions. Every action
  ''' registered here has its subject type id listed in SubjectTypeIds, and the two lists need to
  ''' change together.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim axisTitleAction As action_axistitle_text = New action_axistitle_text(0)
    _actions.Add(axisTitleAction)
    Dim charactersAction As action_characters_text = New action_characters_text(0)
    _actions.Add(charactersAction)
    Dim chartTitleAction As action_charttitle_text = New action_charttitle_text(0)
    _actions.Add(chartTitleAction)
    Dim commentAction As action_comment_text = New action_comment_text(0)
    ' The comment action declares three parameters, Text, Start and Overwrite, all typed as
    ' ObjectType; its Execute reads up to three positional arguments from the accessor.
    Dim textParam As ElementResolverParameter = New ElementResolverParameter("Text", ObjectType.Id, False)
    commentAction.Add(textParam)
    Dim startParam As ElementResolverParameter = New ElementResolverParameter("Start", ObjectType.Id, False)
    commentAction.Add(startParam)
    Dim overwriteParam As ElementResolverParameter = New ElementResolverParameter("Overwrite", ObjectType.Id, False)
    commentAction.Add(overwriteParam)
    _actions.Add(commentAction)
    Dim dataLabelAction As action_datalabel_text = New action_datalabel_text(0)
    _actions.Add(dataLabelAction)
    Dim displayUnitLabelAction As action_displayunitlabel_text = New action_displayunitlabel_text(0)
    _actions.Add(displayUnitLabelAction)
    Dim formatConditionAction As action_formatcondition_text = New action_formatcondition_text(0)
    _actions.Add(formatConditionAction)
    Dim headerFooterAction As action_headerfooter_text = New action_headerfooter_text(0)
    _actions.Add(headerFooterAction)
    Dim phoneticAction As action_phonetic_text = New action_phonetic_text(0)
    _actions.Add(phoneticAction)
    Dim phoneticsAction As action_phonetics_text = New action_phonetics_text(0)
    _actions.Add(phoneticsAction)
    Dim rangeAction As action_range_text = New action_range_text(0)
    _actions.Add(rangeAction)
    Dim textEffectFormatAction As action_texteffectformat_text = New action_texteffectformat_text(0)
    _actions.Add(textEffectFormatAction)
    Dim worksheetFunctionAction As action_worksheetfunction_text = New action_worksheetfunction_text(0)
    ' The worksheet-function action declares Arg1 as an object and Arg2 as a string; its Execute
    ' reads both param1 and param2 on every call, whatever the argument count.
    Dim arg1Param As ElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
    worksheetFunctionAction.Add(arg1Param)
    Dim arg2Param As ElementResolverParameter = New ElementResolverParameter("Arg2", StringType.Id, False)
    worksheetFunctionAction.Add(arg2Param)
    _actions.Add(worksheetFunctionAction)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Text"
    End Get
  End Property

  ''' <summary>
  ''' Comma-separated list of the thirteen subject type ids, one for each action added in
  ''' InitializeMetadata; an action added there without extending this string leaves the two out of
  ''' step.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelAxisTitleType.Id & "," & ExcelCharactersType.Id & "," & ExcelChartTitleType.Id & "," & ExcelCommentType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDisplayUnitLabelType.Id & "," & ExcelFormatConditionType.Id & "," & ExcelHeaderFooterType.Id & "," & ExcelPhoneticType.Id & "," & ExcelPhoneticsType.Id & "," & ExcelRangeType.Id & "," & ExcelTextEffectFormatType.Id & "," & ExcelWorksheetFunctionType.Id
    End Get
  End Property

  ''' <summary>
  ''' Both result types are listed because the range action yields an ObjectType result, while the
  ''' other actions yield StringType results or, when assigning, pass the previous result through.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return StringType.Id & "," & ObjectType.Id
    End Get
  End Property

  ''' <summary>
  ''' Shared so callers can refer to the resolver's identifier without an instance; TypeId returns
  ''' this same value, so both ways of asking agree.
  ''' </summary>
  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.text"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "text"
    End Get
  End Property

  ''' <summary>
  ''' Handles Text on axis-title subjects: reading returns the text as a string, and assigning
  ''' writes it and hands back the original subject.
  ''' </summary>
  Public Class action_axistitle_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The base constructor receives the subject name, the caller's attributes, the subject type
      ' id that CanHandle checks, and StringType.Id, which matches the result Execute produces
      ' when reading.
      MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only the type id of the previous step's result decides the match; the resolver, scope and
      ' context arguments are not consulted.
      If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Assignment path: the string form of the script value is passed through
      ' ScriptUtils.UndoubleQuotes and then written to Text on the subject object.
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        ' The result is set to the previous result, not to the new string, so any step chained
        ' after an assignment still works on the same subject object.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        ' Read path: whatever Text returns is wrapped with StringType.Result, so the next step
        ' sees a string-typed value.
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern as the axis-title action, matched against the characters subject
  ''' type.
  ''' </summary>
  Public Class action_characters_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("characters", attributes, ExcelCharactersType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelCharactersType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        ' As with the other assignments, the subject itself is passed on as the result.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the chart-title subject type.
  ''' </summary>
  Public Class action_charttitle_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Treats Text on comment subjects as a call with zero to three arguments rather than as a
  ''' property; it has no assignment branch, so isSettingValue is never checked here.
  ''' </summary>
  Public Class action_comment_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("comment", attributes, ExcelCommentType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelCommentType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Branches on argument count; with more than three arguments none of the branches runs, so
      ' accessor.result keeps whatever it held before and resolved is not set by this method.
      If accessor.Has0Params Then
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      ElseIf accessor.Has1Params Then
        Dim o = accessor.prev.result.Obj
        ' Each argument is converted with ScriptUtils.ParseAccessorParam before being passed
        ' positionally; for example, one argument becomes o.Text(v), and two become o.Text(v, p2).
        Dim v = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim rslt = o.Text(v)
        accessor.result = StringType.Result(rslt)
        accessor.resolved = True
      ElseIf accessor.Has2Params Then
        Dim o = accessor.prev.result.Obj
        Dim v = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        ' Whatever the call returns is wrapped as a string result, the same as in the
        ' zero-argument case.
        Dim rslt = o.Text(v, p2)
        accessor.result = StringType.Result(rslt)
        accessor.resolved = True
      ElseIf accessor.Has3Params Then
        Dim o = accessor.prev.result.Obj
        Dim v = ScriptUtils.ParseAccessorParam(accessor.param1)
        Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
        Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
        Dim rslt = o.Text(v, p2, p3)
        accessor.result = StringType.Result(rslt)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the data-label subject type.
  ''' </summary>
  Public Class action_datalabel_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the display-unit-label subject type.
  ''' </summary>
  Public Class action_displayunitlabel_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the format-condition subject type.
  ''' </summary>
  Public Class action_formatcondition_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the header-footer subject type.
  ''' </summary>
  Public Class action_headerfooter_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("headerfooter", attributes, ExcelHeaderFooterType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelHeaderFooterType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the phonetic subject type.
  ''' </summary>
  Public Class action_phonetic_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPhoneticType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the phonetics subject type, which has a
  ''' different id from the phonetic action above.
  ''' </summary>
  Public Class action_phonetics_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Read-only action for range subjects whose result is typed as an object rather than a string.
  ''' </summary>
  Public Class action_range_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' Unlike the other actions, it declares ObjectType.Id as its result type, which is why
      ' ResultTypeIds lists ObjectType alongside StringType.
      MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
      Return False
    End Function

    ''' <summary>
    ''' There is no isSettingValue check, so an assignment to Text on a range still runs this read
    ''' and does not write to the range.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim o = accessor.prev.result.Obj
      Dim v = o.Text
      ' The value is wrapped with ObjectType.Result instead of StringType.Result, so later steps
      ' receive it under the object type id.
      accessor.result = ObjectType.Result(v)
      accessor.resolved = True
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Same read and assign pattern, matched against the text-effect-format subject type.
  ''' </summary>
  Public Class action_texteffectformat_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim o = accessor.prev.result.Obj
        o.Text = v
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim o = accessor.prev.result.Obj
        Dim v = o.Text
        accessor.result = StringType.Result(v)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function

  End Class

  ''' <summary>
  ''' Read-only action for worksheet-function subjects that calls Text with two arguments.
  ''' </summary>
  Public Class action_worksheetfunction_text
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim o = accessor.prev.result.Obj
      ' Both arguments are parsed with ScriptUtils.ParseAccessorParam in declaration order, Arg1
      ' then Arg2, and passed to Text as o.Text(p1, p2).
      Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
      Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
      Dim rslt = o.Text(p1, p2)
      ' The call's return value is wrapped as a string result, matching the StringType.Id given to
      ' the base constructor.
      accessor.result = StringType.Result(rslt)
      accessor.resolved = True
      Return accessor.result
    End Function

  End Class

End Class
