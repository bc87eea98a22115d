' Exposes the Index property of twenty kinds of Excel object to the scripting engine as one
' composable resolver. InitializeMetadata fills the inherited _actions list with one nested action
' per subject type. SubjectTypeIds and ResultTypeIds advertise the same set as comma-separated id
' strings. When a script runs, each action's CanHandle checks the type id of the previous
' accessor's result. Its Execute then reads Index on that result's underlying object through late
' binding (pivot formulas can also write it), wraps the value, stores it on the accessor and flags
' the accessor resolved. The worksheet-function action differs: it forwards two to four arguments
' and returns an untyped object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that imports that contract can create it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class IndexResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF builds exports through a public parameterless constructor when none is marked
    ''' ImportingConstructor. The action list is built in InitializeMetadata rather than here.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fixed display name of the resolver. It differs from TypeId, which returns the namespaced id
    ''' "excel.index".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Index"
        End Get
    End Property

    ''' <summary>
    ''' Joins twenty subject type ids with commas and no spaces. Each id here has a matching action
    ''' in InitializeMetadata whose CanHandle tests exactly that id. Adding or removing a type
    ''' therefore means editing this list, the registration list and the set of nested action
    ''' classes together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id & "," & _
            ExcelChartGroupType.Id & "," & _
            ExcelChartObjectType.Id & "," & _
            ExcelColorScaleCriterionType.Id & "," & _
            ExcelIconType.Id & "," & _
            ExcelIconCriterionType.Id & "," & _
            ExcelLegendEntryType.Id & "," & _
            ExcelListColumnType.Id & "," & _
            ExcelListRowType.Id & "," & _
            ExcelNameType.Id & "," & _
            ExcelOLEObjectType.Id & "," & _
            ExcelPaneType.Id & "," & _
            ExcelPivotCacheType.Id & "," & _
            ExcelPivotFormulaType.Id & "," & _
            ExcelRecentFileType.Id & "," & _
            ExcelScenarioType.Id & "," & _
            ExcelTrendlineType.Id & "," & _
            ExcelWindowType.Id & "," & _
            ExcelWorksheetType.Id & "," & _
            ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Integer is what nineteen of the actions produce. Object covers only the worksheet-function
    ''' action, which wraps its result with ObjectType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id & "," & ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so that other code can name this resolver's id without an instance. TypeId returns
    ''' the same string, which keeps the two in step.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.index"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single key, "index", is returned whatever the subject type.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "index"
        End Get
    End Property

    ''' <summary>
    ''' Registers one action per subject type, in the same order as SubjectTypeIds, by appending to
    ''' the inherited _actions list. Every action's CanHandle tests a distinct type id, so at most
    ''' one of them accepts a given previous result and registration order does not pick a winner.
    ''' Each action is built with Nothing for its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' One variable is reused for every action. Each New replaces the reference only after the
        ' previous instance has already been added to _actions, so no action is dropped.
        Dim _action As ElementResolverAction
        _action = New action_chart_index(Nothing)
        _actions.Add(_action)

        _action = New action_chartgroup_index(Nothing)
        _actions.Add(_action)

        _action = New action_chartobject_index(Nothing)
        _actions.Add(_action)

        _action = New action_colorscalecriterion_index(Nothing)
        _actions.Add(_action)

        _action = New action_icon_index(Nothing)
        _actions.Add(_action)

        _action = New action_iconcriterion_index(Nothing)
        _actions.Add(_action)

        _action = New action_legendentry_index(Nothing)
        _actions.Add(_action)

        _action = New action_listcolumn_index(Nothing)
        _actions.Add(_action)

        _action = New action_listrow_index(Nothing)
        _actions.Add(_action)

        _action = New action_name_index(Nothing)
        _actions.Add(_action)

        _action = New action_oleobject_index(Nothing)
        _actions.Add(_action)

        _action = New action_pane_index(Nothing)
        _actions.Add(_action)

        _action = New action_pivotcache_index(Nothing)
        _actions.Add(_action)

        _action = New action_pivotformula_index(Nothing)
        _actions.Add(_action)

        _action = New action_recentfile_index(Nothing)
        _actions.Add(_action)

        _action = New action_scenario_index(Nothing)
        _actions.Add(_action)

        _action = New action_trendline_index(Nothing)
        _actions.Add(_action)

        _action = New action_window_index(Nothing)
        _actions.Add(_action)

        _action = New action_worksheet_index(Nothing)
        _actions.Add(_action)

        ' The worksheet-function action is the only one with declared parameters: Arg1 to Arg4,
        ' typed Object, Double, Object, Object. Execute reads them by position as param1 to
        ' param4, so this order must match. The Double declared for Arg2 is metadata only, because
        ' Execute passes every argument through ScriptUtils.ParseAccessorParam as Object.
        _action = New action_worksheetfunction_index(Nothing)
        Dim p As IElementResolverParameter
        p = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        _action.Add(p)
        p = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        _action.Add(p)
        p = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        _action.Add(p)
        p = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        _action.Add(p)
        ' Added to _actions only after all four parameters are attached, so the list never holds
        ' it with a partial parameter set.
        _actions.Add(_action)

    End Sub

    ''' <summary>
    ''' Every nested action below has this shape. The base constructor receives the action name, the
    ''' attributes, the subject type id that CanHandle tests, and the result type id that Execute
    ''' wraps with. Only the pivot-formula and worksheet-function actions do more than read Index.
    ''' </summary>
    Public Class action_chart_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the preceding element in the accessor chain produced a chart.
        ''' accessor.prev must already hold a result, because it is dereferenced without a check.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads Index from the chart held by the previous result and wraps it as an Integer
        ''' result. It stores that result and the resolved flag on the accessor, then returns the
        ''' same result object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            ' A late-bound call, resolved at run time by the Visual Basic runtime. If the object
            ' has no Index member, a MissingMemberException surfaces here rather than at compile
            ' time.
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            ' Marks the step as handled. The value returned below is the same object just stored
            ' in accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Chart-group counterpart of the chart action; only the subject type id checked and passed to
    ''' the base differs.
    ''' </summary>
    Public Class action_chartgroup_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test is an exact string comparison of type ids, so a result whose id differs
            ' only in case is rejected.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Chart-object counterpart, reading the container object's Index rather than the chart's.
    ''' </summary>
    Public Class action_chartobject_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Colour-scale-criterion counterpart, returning an Integer read from the criterion object.
    ''' </summary>
    Public Class action_colorscalecriterion_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscalecriterion", attributes, ExcelColorScaleCriterionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorScaleCriterionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Icon counterpart; the call and wrapping in Execute are identical to the chart action.
    ''' </summary>
    Public Class action_icon_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("icon", attributes, ExcelIconType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Icon-criterion counterpart. It is kept apart from the icon action because CanHandle matches
    ''' a single type id.
    ''' </summary>
    Public Class action_iconcriterion_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconcriterion", attributes, ExcelIconCriterionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconCriterionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Legend-entry counterpart, read-only like the others apart from pivot formulas.
    ''' </summary>
    Public Class action_legendentry_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' List-column counterpart. CanHandle rejects list rows, which go to the next action.
    ''' </summary>
    Public Class action_listcolumn_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListColumnType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' List-row counterpart for the list-row type id.
    ''' </summary>
    Public Class action_listrow_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listrow", attributes, ExcelListRowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListRowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Name counterpart. It reads Index from the object wrapped by the previous result; it does not
    ''' use a name string.
    ''' </summary>
    Public Class action_name_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' OLE-object counterpart, using the same late-bound read.
    ''' </summary>
    Public Class action_oleobject_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Pane counterpart for the pane type id.
    ''' </summary>
    Public Class action_pane_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Pivot-cache counterpart, read-only; unlike pivot formulas it ignores
    ''' accessor.isSettingValue.
    ''' </summary>
    Public Class action_pivotcache_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Pivot-formula action. It is the only action here that also handles assignment to Index.
    ''' </summary>
    Public Class action_pivotformula_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFormulaType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Handles both directions, chosen by accessor.isSettingValue. On assignment the incoming
        ''' value is taken from accessor.value.IntegerVal and turned into text with CStr. It is then
        ''' passed through ScriptUtils.UndoubleQuotes and written to Index. For example, an
        ''' IntegerVal of 3 becomes the text "3" before that call. On a read it behaves like the
        ''' other Integer actions.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim pivot As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim owner As Object = accessor.prev.result.Obj
                ' Late-bound property set: the string goes to the pivot formula's Index, and any
                ' conversion to the property's own type is left to late binding at run time.
                owner.Index = pivot
                ' After a set, the accessor's result is the previous result unchanged, so the
                ' expression yields the pivot formula object itself rather than an Integer.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _result As Object
                Dim owner As Object = accessor.prev.result.Obj
                _result = owner.Index
                accessor.result = IntegerType.Result(_result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Recent-file counterpart for the recent-file type id.
    ''' </summary>
    Public Class action_recentfile_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFileType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Scenario counterpart, returning the scenario object's Index as an Integer result.
    ''' </summary>
    Public Class action_scenario_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Trendline counterpart, with the same read-only behaviour.
    ''' </summary>
    Public Class action_trendline_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Window counterpart for the window type id.
    ''' </summary>
    Public Class action_window_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Worksheet counterpart. Its Index is read as is and is not checked against any sheet count
    ''' here.
    ''' </summary>
    Public Class action_worksheet_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Object
            Dim owner As Object = accessor.prev.result.Obj
            _result = owner.Index
            accessor.result = IntegerType.Result(_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Worksheet-function action. It forwards script arguments to a parameterised Index call
    ''' instead of reading a property.
    ''' </summary>
    Public Class action_worksheetfunction_index
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Result type id is ObjectType rather than IntegerType. This matches the ObjectType
            ' wrapper used in Execute and the second entry of ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Chooses a call shape by argument count, testing Has2Params, Has3Params and Has4Params in
        ''' that order; if more than one reports true, the first wins. Each argument goes through
        ''' ScriptUtils.ParseAccessorParam before the late-bound Index call. When none of the three
        ''' is true, no branch runs: resolved is not set here, and whatever accessor.result already
        ''' held is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has2Params Then
                Dim _result As Object
                Dim owner As Object = accessor.prev.result.Obj
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two-argument form: script arguments A and B become owner.Index(A, B) after
                ' parsing.
                _result = owner.Index(Arg1, Arg2)
                ' Wrapped with ObjectType, so the value is not narrowed to an integer here.
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim _result As Object
                Dim owner As Object = accessor.prev.result.Obj
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three-argument form. param3 supplies Arg3, and the first two arguments are
                ' handled as in the two-argument branch.
                _result = owner.Index(Arg1, Arg2, Arg3)
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim _result As Object
                Dim owner As Object = accessor.prev.result.Obj
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four-argument form, matching the full Arg1 to Arg4 list declared in
                ' InitializeMetadata.
                _result = owner.Index(Arg1, Arg2, Arg3, Arg4)
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            End If

            ' Returns accessor.result, which may be left untouched when no argument-count branch
            ' matched.
            Return accessor.result
        End Function
    End Class
End Class
