' Exposes six Excel members (OnKey, On, OnTime, OnUndo, OnRepeat and OnWindow) to the script
' engine, each through its own MEF-exported element resolver. Each resolver reports a script name,
' the type ids it accepts as subject and produces as result, and a shared Id. Its
' InitializeMetadata override fills the inherited _actions list with action objects, and attaches
' ordered parameter descriptors where the member takes arguments. When the script is resolved, an
' action's CanHandle checks the type id of the previous accessor's result. Execute then takes the
' underlying object from accessor.prev.result.Obj, calls the member late-bound, stores the outcome
' in accessor.result and sets accessor.resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The Export attribute is how MEF composition finds this resolver as an IElementResolver; a
''' resolver class without it is never offered to the engine.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class OnKeyResolver
    Inherits AbstractExcelResolver

    '###############################################################################################################
    ' Field

#Region "Field"

#End Region

    '###############################################################################################################
    ' Property

#Region "Property"

    ''' <summary>
    ''' This is the member name a script author uses. It is distinct from the dotted Id further
    ''' down, which serves as the type identifier.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "OnKey"
        End Get
    End Property

#Region "Resolver Types"


    ''' <summary>
    ''' Only the Excel application type is accepted as subject. This is the same id that
    ''' action_application_onkey.CanHandle compares against, so the two must stay in step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result is the empty type, although Execute hands back the previous result
    ''' rather than building an empty one.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Id is Shared so other code can read it without an instance; TypeId returns this same
    ''' value, so the shared and instance identifiers cannot diverge.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.onkey"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The key is returned as a single string, unlike SubjectTypeIds, which can hold several ids.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "onkey"
        End Get
    End Property
#End Region

    '###############################################################################################################
    ' Method

#Region "Method"

    ''' <summary>
    ''' Parameters are added in the order Key, then Procedure. Execute reads accessor.param1 and
    ''' accessor.param2 by position, so reordering these Add calls would change what script authors
    ''' see without changing what gets passed.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_onkey As action_application_onkey = New action_application_onkey(ResolverActionAttributes.ShowInIntellisense)
        Dim param1 = New ElementResolverParameter("Key", cyrevan.script.common.StringType.Id, False)
        action_application_onkey.Add(param1)
        Dim param2 = New ElementResolverParameter("Procedure", cyrevan.script.common.ObjectType.Id, False)
        action_application_onkey.Add(param2)
        _actions.Add(action_application_onkey)
    End Sub

    ''' <summary>
    ''' This is the single action for OnKey. It is built once in InitializeMetadata and reused for
    ''' every call that resolves against an application object.
    ''' </summary>
    Public Class action_application_onkey
        Inherits ElementResolverAction

        'Get
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the label "application" plus the subject and result type ids,
            ' which repeat the resolver's own SubjectTypeIds and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub
        'can handle
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching is done only on the type id of the value produced by the previous element
            ' in the chain; parameters are not examined here.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        'execute
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With a single argument, only the key is forwarded to OnKey and Procedure is left to
            ' Excel's default for an omitted argument.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The call is late-bound on Object, so a wrong member name or argument type
                ' surfaces only at run time as an exception from the COM object.
                obj.OnKey(param1)
                ' Passing the previous result through keeps the application object as the value of
                ' the expression, so a following element can continue working against it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both arguments pass through ScriptUtils.ParseAccessorParam in the same order
                ' they were declared in InitializeMetadata.
                obj.OnKey(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' If the argument count matches neither branch, nothing is assigned, so resolved is
            ' left unchanged and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class

#End Region

End Class

<Export(GetType(IElementResolver))> _
Public Class OnResolver
    Inherits AbstractExcelResolver

    '###############################################################################################################
    ' Field

#Region "Field"

#End Region

    '###############################################################################################################
    ' Property

#Region "Property"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "On"
        End Get
    End Property

#Region "Resolver Types"


    ''' <summary>
    ''' This resolver works on the Excel filter type, not the application type, so script code must
    ''' reach a filter object before On can resolve.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFilterType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is declared Boolean, and Execute wraps the member's value to match.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.on"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "on"
        End Get
    End Property

#End Region

    '###############################################################################################################
    ' Method

#Region "Method"

    ''' <summary>
    ''' No parameters are registered, because On is read as a plain property value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_filter_on As action_filter_on = New action_filter_on(ResolverActionAttributes.ShowInIntellisense)
        _actions.Add(action_filter_on)

    End Sub

    ''' <summary>
    ''' This is the only action for On, and it has no branch for setting a value; Execute reads the
    ''' property whether or not the accessor is setting one.
    ''' </summary>
    Public Class action_filter_on
        Inherits ElementResolverAction

        'Get
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label "filter" and the Boolean result id are handed to the base, matching
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("filter", attributes, ExcelFilterType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub
        'can handle
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFilterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        'execute
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The late-bound read yields an Object. BooleanType.Result then receives it as is,
            ' with no explicit conversion in this code.
            Dim v = obj.On
            accessor.result = cyrevan.script.common.BooleanType.Result(v)
            accessor.resolved = True
            ' Unlike the application actions, this returns a new Boolean result rather than the
            ' previous object, so a chain continues from the Boolean value.
            Return accessor.result
        End Function
    End Class


#End Region

End Class


<Export(GetType(IElementResolver))> _
Public Class OnTimeResolver
    Inherits AbstractExcelResolver

    '###############################################################################################################
    ' Field

#Region "Field"

#End Region

    '###############################################################################################################
    ' Property

#Region "Property"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OnTime"
        End Get
    End Property

#Region "Resolver Types"


    ''' <summary>
    ''' OnTime is accepted only on the Excel application type, which is the same check
    ''' action_application_ontime.CanHandle performs.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result id is empty even though Execute passes the application object through,
            ' the same pattern as OnKey.
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ontime"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ontime"
        End Get
    End Property
#End Region

    '###############################################################################################################
    ' Method

#Region "Method"

    ''' <summary>
    ''' Four parameters are registered in the order EarliestTime, Procedure, LatestTime, Schedule.
    ''' Execute forwards them positionally, so the first two are the ones every supported call
    ''' needs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_ontime As action_application_ontime = New action_application_ontime(ResolverActionAttributes.ShowInIntellisense)
        ' EarliestTime is typed as a generic object rather than a string, so ParseAccessorParam's
        ' output goes to OnTime without any date conversion here.
        Dim param1 = New ElementResolverParameter("EarliestTime", cyrevan.script.common.ObjectType.Id, False)
        action_application_ontime.Add(param1)
        Dim param2 = New ElementResolverParameter("Procedure", cyrevan.script.common.StringType.Id, False)
        action_application_ontime.Add(param2)
        Dim param3 = New ElementResolverParameter("LatestTime", cyrevan.script.common.ObjectType.Id, False)
        action_application_ontime.Add(param3)
        Dim param4 = New ElementResolverParameter("Schedule", cyrevan.script.common.ObjectType.Id, False)
        action_application_ontime.Add(param4)
        _actions.Add(action_application_ontime)
    End Sub

    Public Class action_application_ontime
        Inherits ElementResolverAction

        'Get
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub
        'can handle
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        'execute
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches are picked by argument count. For example, a script passing a time and a
            ' procedure name takes this path and calls obj.OnTime(time, name), and LatestTime and
            ' Schedule are left for Excel to default.
            If accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.OnTime(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.OnTime(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                obj.OnTime(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' With zero or one argument no branch runs, so nothing is scheduled and the accessor's
            ' existing result is returned unresolved.
            Return accessor.result
        End Function
    End Class

#End Region

End Class

<Export(GetType(IElementResolver))> _
Public Class OnUndoResolver
    Inherits AbstractExcelResolver

    '###############################################################################################################
    ' Field

#Region "Field"

#End Region

    '###############################################################################################################
    ' Property

#Region "Property"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OnUndo"
        End Get
    End Property

#Region "Resolver Types"


    ''' <summary>
    ''' OnUndo is accepted only on the Excel application type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Here the declared empty result really is what Execute produces.
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.onundo"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "onundo"
        End Get
    End Property
#End Region

    '###############################################################################################################
    ' Method

#Region "Method"

    ''' <summary>
    ''' Text and Procedure are both typed as strings and registered in that order. Execute reads
    ''' them as param1 and param2 in the same order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_onundo As action_application_onundo = New action_application_onundo(ResolverActionAttributes.ShowInIntellisense)
        Dim param1 = New ElementResolverParameter("Text", cyrevan.script.common.StringType.Id, False)
        action_application_onundo.Add(param1)
        Dim param2 = New ElementResolverParameter("Procedure", cyrevan.script.common.StringType.Id, False)
        action_application_onundo.Add(param2)
        _actions.Add(action_application_onundo)
    End Sub

    ''' <summary>
    ''' This is the single action for OnUndo on an application subject.
    ''' </summary>
    Public Class action_application_onundo
        Inherits ElementResolverAction

        'Get
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub
        'can handle
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        'execute
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Unlike OnKey and OnTime, there is no check on the argument count: both parameters
            ' are always read and forwarded. The call depends on the accessor supplying two
            ' arguments.
            Dim obj As Object = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            obj.OnUndo(param1, param2)
            ' The result is a fresh empty value instead of the previous application result, so an
            ' element chained after OnUndo receives the empty value rather than the application.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

End Class


<Export(GetType(IElementResolver))> _
Public Class OnRepeatResolver
    Inherits AbstractExcelResolver

    '###############################################################################################################
    ' Field

#Region "Field"

#End Region

    '###############################################################################################################
    ' Property

#Region "Property"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OnRepeat"
        End Get
    End Property

#Region "Resolver Types"


    ''' <summary>
    ''' OnRepeat is accepted only on the Excel application type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' As with OnUndo, the empty result id matches what Execute actually returns.
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.onrepeat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "onrepeat"
        End Get
    End Property
#End Region

    '###############################################################################################################
    ' Method

#Region "Method"

    ''' <summary>
    ''' The parameter layout is the same as for OnUndo: Text first, then Procedure, both strings,
    ''' read positionally in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_onrepeat As action_application_onrepeat = New action_application_onrepeat(ResolverActionAttributes.ShowInIntellisense)
        Dim param1 = New ElementResolverParameter("Text", cyrevan.script.common.StringType.Id, False)
        action_application_onrepeat.Add(param1)
        Dim param2 = New ElementResolverParameter("Procedure", cyrevan.script.common.StringType.Id, False)
        action_application_onrepeat.Add(param2)
        _actions.Add(action_application_onrepeat)
    End Sub

    ''' <summary>
    ''' This is the single action for OnRepeat on an application subject.
    ''' </summary>
    Public Class action_application_onrepeat
        Inherits ElementResolverAction

        'Get
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub
        'can handle
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        'execute
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Both arguments are parsed and passed with no count check, mirroring
            ' action_application_onundo.
            Dim obj As Object = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            obj.OnRepeat(param1, param2)
            ' An empty result ends the chain's useful value here, just as in OnUndo.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

End Class

<Export(GetType(IElementResolver))> _
Public Class OnWindowResolver
    Inherits AbstractExcelResolver

    '###############################################################################################################
    ' Field

#Region "Field"

#End Region

    '###############################################################################################################
    ' Property

#Region "Property"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OnWindow"
        End Get
    End Property

#Region "Resolver Types"


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Two subject ids are joined with a comma. Each one is served by a separate action
            ' below, and each CanHandle accepts exactly one of them.
            Return ExcelApplicationType.Id + "," + ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as a string, which is what the read path produces. The write
            ' path instead passes through the previous object.
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.onwindow"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "onwindow"
        End Get
    End Property
#End Region

    '###############################################################################################################
    ' Method

#Region "Method"

    ''' <summary>
    ''' Two actions are registered, one per subject type. Whichever CanHandle matches the previous
    ''' result decides which one runs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_onwindow As action_application_onwindow = New action_application_onwindow(ResolverActionAttributes.ShowInIntellisense)
        _actions.Add(action_application_onwindow)

        Dim action_window_onwindow As action_window_onwindow = New action_window_onwindow(ResolverActionAttributes.ShowInIntellisense)
        _actions.Add(action_window_onwindow)

    End Sub

    ''' <summary>
    ''' This action handles OnWindow when the preceding element yielded the application object.
    ''' </summary>
    Public Class action_application_onwindow
        Inherits ElementResolverAction

        'Get
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label "application" and the application type id tie this action to the first
            ' subject id in SubjectTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.StringType.Id)
        End Sub
        'can handle
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Because only the application id is accepted here, window subjects fall through to
            ' action_window_onwindow.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        'execute
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'if set value, return application <> value
            If accessor.isSettingValue Then
                ' For an assignment, the value's string form goes through
                ' ScriptUtils.UndoubleQuotes before it is written, so the raw script text is not
                ' assigned as is.
                Dim wb As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.OnWindow = wb
                ' After a write, the application object is passed on as the result rather than the
                ' string that was assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                ' On a read, the property is fetched late-bound and then converted with CStr. A
                ' value CStr cannot convert raises an error here rather than yielding an empty
                ' string.
                Dim value As Object = obj.OnWindow
                accessor.result = cyrevan.script.common.StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This action handles OnWindow when the preceding element yielded a window object. Its body
    ''' matches the application action except for the subject type.
    ''' </summary>
    Public Class action_window_onwindow
        Inherits ElementResolverAction

        'Get
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label "window" and the window type id match the second subject id in
            ' SubjectTypeIds.
            MyBase.New("window", attributes, ExcelWindowType.Id, cyrevan.script.common.StringType.Id)
        End Sub
        'can handle
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the window type id is accepted, which keeps the two OnWindow actions from both
            ' claiming the same accessor.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        'execute
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'if set value, return application <> value
            If accessor.isSettingValue Then
                ' The assigned string is prepared with ScriptUtils.UndoubleQuotes, the same way
                ' the application action prepares it.
                Dim wb As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.OnWindow = wb
                ' After setting the value, the window object stays the expression's result so that
                ' a chain can continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.OnWindow
                ' The read path returns a string result built from the late-bound property value
                ' via CStr.
                accessor.result = cyrevan.script.common.StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

End Class
