' Exposes a "Characters" step for six kinds of Excel element: axis titles, chart titles, data
' labels, display unit labels, ranges and text frames. InitializeMetadata fills the inherited
' _actions list with one nested action per subject type, and each action declares the optional
' Start and Length parameters. When a script step is resolved, an action's CanHandle compares the
' previous step's result type with that action's subject type. Execute then calls Characters on
' the previous step's object with zero, one or two parsed arguments. It wraps the returned object
' as an ExcelCharactersType result and marks the accessor as resolved.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so
''' composition can discover it without a direct reference; removing the attribute hides the
''' resolver from any MEF-based lookup.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class CharactersResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers six actions, one for each id listed in SubjectTypeIds. Each uses a collection
    ''' initializer, which calls Add on the action once per parameter. Start is added first and
    ''' Length second, and Execute follows the same order: param1 is read as Start and param2 as
    ''' Length.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' All six actions declare the same two parameters, so adding a new subject type here means
        ' repeating this pair and also extending SubjectTypeIds.
        _actions.Add(New action_axistitle_characters(New ResolverActionAttributes) From {New ElementResolverParameter("Start", ObjectType.Id, False), _
                                                                                           New ElementResolverParameter("Length", ObjectType.Id, False)})
        _actions.Add(New action_charttitle_characters(New ResolverActionAttributes) From {New ElementResolverParameter("Start", ObjectType.Id, False), _
                                                                                           New ElementResolverParameter("Length", ObjectType.Id, False)})
        _actions.Add(New action_datalabel_characters(New ResolverActionAttributes) From {New ElementResolverParameter("Start", ObjectType.Id, False), _
                                                                                           New ElementResolverParameter("Length", ObjectType.Id, False)})
        _actions.Add(New action_displayunitlabel_characters(New ResolverActionAttributes) From {New ElementResolverParameter("Start", ObjectType.Id, False), _
                                                                                           New ElementResolverParameter("Length", ObjectType.Id, False)})
        _actions.Add(New action_range_characters(New ResolverActionAttributes) From {New ElementResolverParameter("Start", ObjectType.Id, False), _
                                                                                           New ElementResolverParameter("Length", ObjectType.Id, False)})
        _actions.Add(New action_textframe_characters(New ResolverActionAttributes) From {New ElementResolverParameter("Start", ObjectType.Id, False), _
                                                                                           New ElementResolverParameter("Length", ObjectType.Id, False)})
    End Sub
    ''' <summary>
    ''' Returns the display name for the step; it matches the Characters member that every action
    ''' invokes.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Characters"
        End Get
    End Property

    ''' <summary>
    ''' Joins the six subject ids with commas and no spaces, giving "id1,id2,...,id6". This list and
    ''' the actions in InitializeMetadata are kept in step by hand, so a type added to one must also
    ''' be added to the other.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisTitleType.Id + "," + ExcelChartTitleType.Id + "," + ExcelDataLabelType.Id + "," + ExcelDisplayUnitLabelType.Id + "," + ExcelRangeType.Id + "," + ExcelTextFrameType.Id
        End Get
    End Property


    ''' <summary>
    ''' A single id with no separator, because every action in this file produces the same result
    ''' type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelCharactersType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to this resolver's type id without an instance; TypeId
    ''' returns the same value for instance-based callers.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.characters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Key for the icon associated with this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "characters"
        End Get
    End Property

    ''' <summary>
    ''' Handles a Characters step applied to an axis title; its CanHandle and Execute logic is
    ''' repeated unchanged in the five classes below, differing only in the subject type id.
    ''' </summary>
    Public Class action_axistitle_characters
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name, the shared attributes, the subject type it accepts and the
            ' result type it produces to the base action.
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ExcelCharactersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the previous step produced an axis title, so a range or
            ' chart title reaching this action is left for its own action.
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Chooses a branch by argument count and calls the matching Characters overload on the
        ''' previous object. When none of the three count checks holds, no branch runs:
        ''' accessor.result is returned as it was and resolved is not set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim _prev = accessor.prev.result.Obj
                ' With no arguments, the Characters call takes no start or length.
                Dim _result = _prev.Characters()
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _prev = accessor.prev.result.Obj
                ' Each script argument goes through ParseAccessorParam before use, so the raw
                ' accessor text is never passed straight to Characters.
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _result = _prev.Characters(_param_Start)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _param_Length = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                ' For a step given "3" and "5", this branch parses both values and calls
                ' Characters(start, length) with them in that order.
                Dim _result = _prev.Characters(_param_Start, _param_Length)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            End If
            ' Returns the same value stored in accessor.result, so callers can read the outcome
            ' either from the return value or from the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the axis-title action, applied to chart titles.
    ''' </summary>
    Public Class action_charttitle_characters
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ExcelCharactersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only on the chart-title type id coming from the previous step.
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Uses the same three-way branch on argument count; an unmatched count returns the
        ''' accessor's existing result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _result = _prev.Characters()
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _result = _prev.Characters(_param_Start)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _param_Length = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _result = _prev.Characters(_param_Start, _param_Length)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the axis-title action, applied to data labels.
    ''' </summary>
    Public Class action_datalabel_characters
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ExcelCharactersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous result's TypeId equals the data-label id.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _result = _prev.Characters()
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _result = _prev.Characters(_param_Start)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _param_Length = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _result = _prev.Characters(_param_Start, _param_Length)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the axis-title action, applied to display unit labels.
    ''' </summary>
    Public Class action_displayunitlabel_characters
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ExcelCharactersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only on the display-unit-label type id coming from the previous step.
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _result = _prev.Characters()
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _result = _prev.Characters(_param_Start)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _param_Length = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _result = _prev.Characters(_param_Start, _param_Length)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the axis-title action, applied to ranges; range is the one non-chart subject
    ''' besides text frames.
    ''' </summary>
    Public Class action_range_characters
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelCharactersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous step produced a range.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _result = _prev.Characters()
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                ' A single argument is parsed and passed as the start only; the length is left to
                ' the Characters call.
                Dim _result = _prev.Characters(_param_Start)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _param_Length = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _result = _prev.Characters(_param_Start, _param_Length)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the axis-title action, applied to text frames; it is the last of the six
    ''' actions registered in InitializeMetadata.
    ''' </summary>
    Public Class action_textframe_characters
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, ExcelCharactersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous result's TypeId equals the text-frame id.
            If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _result = _prev.Characters()
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _result = _prev.Characters(_param_Start)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim _prev = accessor.prev.result.Obj
                Dim _param_Start = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _param_Length = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both parsed arguments are passed positionally, start first and length second,
                ' matching the parameter order declared in InitializeMetadata.
                Dim _result = _prev.Characters(_param_Start, _param_Length)
                accessor.result = ExcelCharactersType.Result(_result)
                accessor.resolved = True
            End If
            ' As in the other actions, this value is unchanged from entry when the argument count
            ' matched none of the branches.
            Return accessor.result
        End Function
    End Class

End Class
