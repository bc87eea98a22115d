' Supplies the script engine with a "Top" member for nineteen Excel object kinds: fifteen can both
' read and write the object's Top position, and four can only read it. Each nested action class
' ties one subject type id to one result type id. CanHandle chooses an action by the type of the
' previous step's result, and Execute then reads or writes Top on the object held in that result,
' storing the outcome back on the same accessor. InitializeMetadata puts one instance of every
' action into the inherited _actions list. The string properties at the end describe the
' resolver's name, id, image key and the subject and result type ids it covers.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container importing that contract can discover it without a direct reference;
''' without the attribute no action below would be found that way.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class TopResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles Top on the application object and is settable, so a script may both read and assign
    ''' the position.
    ''' </summary>
    Public Class action_application_top
        Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes argument is passed straight to the base class; InitializeMetadata always
        ''' supplies ResolverActionAttributes.None.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers under the name "application" with the application type id as subject and
            ' the Double type id as result; these ids must agree with the test in CanHandle and
            ' the wrapper used in Execute, or the declared result type would not match what is
            ' returned.
            MyBase.New("application", attributes, ExcelApplicationType.Id, DoubleType.id)
        End Sub

        ''' <summary>
        ''' Chooses this action only when the step before Top produced an application; the resolver,
        ''' scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Reads the type id of the previous step's result, so accessor.prev and its result
            ' must already be filled in; if either is Nothing this line raises a
            ' NullReferenceException instead of returning False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Works in place on the accessor: it sets result and resolved and also returns result, so
        ''' a caller can use either the accessor or the return value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The flag picks assignment or read; both branches end with resolved set to True, so
            ' no path leaves the accessor unresolved.
            If accessor.isSettingValue Then
                ' The number is held as a Double for the assignment to Top below. Every
                ' settable action below uses this same path.
                Dim val As Double = accessor.value.DoubleVal
                ' The subject comes from the previous step, which CanHandle has already confirmed
                ' is an application.
                Dim obj = accessor.prev.result.Obj
                ' Writing Top moves the object; for example a script value of 72 arrives through
                ' DoubleVal as 72.0 and becomes the new Top.
                obj.Top = val
                ' After an assignment the result is the subject itself, not the new number, so any
                ' following step still works on the same application object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read path: the object is left unchanged.
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                ' DoubleType.Result wraps the raw value so that it carries the Double type id
                ' declared in the constructor; a Top of 36 comes back as a Double result holding
                ' 36.
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Top on an axis, and only as a read.
    ''' </summary>
    Public Class action_axis_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue test here: Execute always reads Top and returns it as a
        ''' Double result, even when the accessor carries a value to assign.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim o = obj.Top
            accessor.result = DoubleType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on an axis title and is settable, with the same get and set split as the
    ''' application action.
    ''' </summary>
    Public Class action_axistitle_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                ' Returning the title rather than the number keeps a chain of steps on the title
                ' object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a chart area, settable.
    ''' </summary>
    Public Class action_chartarea_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only the chart area type id; any other subject falls through to False so
            ' another action can claim it.
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a single chart object, settable.
    ''' </summary>
    Public Class action_chartobject_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                ' The Top member is invoked on whatever object Obj holds, so the same line serves
                ' every subject type in this file.
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a chart object collection, settable; the read and the assignment go to the
    ''' collection object in Obj, not to its members.
    ''' </summary>
    Public Class action_chartobjects_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a chart title, settable.
    ''' </summary>
    Public Class action_charttitle_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                ' A value of 0.0 from DoubleVal is assigned like any other number; no range check
                ' is made before writing Top.
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a data label, settable.
    ''' </summary>
    Public Class action_datalabel_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                ' Passing prev.result through unchanged means the result keeps the data label's
                ' type id, not the Double id declared in the constructor.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a display unit label, settable.
    ''' </summary>
    Public Class action_displayunitlabel_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a legend, settable.
    ''' </summary>
    Public Class action_legend_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legend", attributes, ExcelLegendType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a legend entry, and only as a read.
    ''' </summary>
    Public Class action_legendentry_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Like the axis action, Execute never writes: an assignment request still just reads Top
        ''' and returns it wrapped as a Double.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim o = obj.Top
            accessor.result = DoubleType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a legend key, and only as a read.
    ''' </summary>
    Public Class action_legendkey_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always reads; isSettingValue and accessor.value are never looked at.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim o = obj.Top
            accessor.result = DoubleType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a single OLE object, settable.
    ''' </summary>
    Public Class action_oleobject_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on an OLE object collection, settable, acting on the collection object held in
    ''' Obj.
    ''' </summary>
    Public Class action_oleobjects_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a plot area, settable.
    ''' </summary>
    Public Class action_plotarea_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a range, read-only, and the only action whose result type is ObjectType
    ''' rather than DoubleType.
    ''' </summary>
    Public Class action_range_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ObjectType id declared here is the reason ResultTypeIds lists two ids instead of
            ' one.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always reads; there is no branch for assigning a value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim o = obj.Top
            ' ObjectType.Result wraps the value Top returns without converting it to Double,
            ' matching the result id given to the base constructor.
            accessor.result = ObjectType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a shape, settable.
    ''' </summary>
    Public Class action_shape_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                ' A script setting 72 on a shape writes 72.0 here and returns the shape, so a
                ' following step still acts on the shape.
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a shape range, settable; the assignment is made once on the shape range
    ''' object in Obj.
    ''' </summary>
    Public Class action_shaperange_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Top on a window, settable.
    ''' </summary>
    Public Class action_window_top
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Top = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.Top
                ' Wrapped as a Double result like the other settable actions.
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Builds the action list: nineteen actions, one for each subject type, each created with
    ''' ResolverActionAttributes.None. Each CanHandle tests a different type's Id, so adding a
    ''' subject type takes three matching edits: a nested action class, an entry here and its id in
    ''' SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registration order follows the order of the ids in SubjectTypeIds.
        Dim action1 As New action_application_top(ResolverActionAttributes.None)
        _actions.Add(action1)

        Dim action2 As New action_axis_top(ResolverActionAttributes.None)
        _actions.Add(action2)

        Dim action3 As New action_axistitle_top(ResolverActionAttributes.None)
        _actions.Add(action3)

        Dim action4 As New action_chartarea_top(ResolverActionAttributes.None)
        _actions.Add(action4)

        Dim action5 As New action_chartobject_top(ResolverActionAttributes.None)
        _actions.Add(action5)

        Dim action6 As New action_chartobjects_top(ResolverActionAttributes.None)
        _actions.Add(action6)

        Dim action7 As New action_charttitle_top(ResolverActionAttributes.None)
        _actions.Add(action7)

        Dim action8 As New action_datalabel_top(ResolverActionAttributes.None)
        _actions.Add(action8)

        Dim action9 As New action_displayunitlabel_top(ResolverActionAttributes.None)
        _actions.Add(action9)

        Dim action10 As New action_legend_top(ResolverActionAttributes.None)
        _actions.Add(action10)

        ' The legend entry and legend key actions registered here are two of the four that only
        ' read.
        Dim action11 As New action_legendentry_top(ResolverActionAttributes.None)
        _actions.Add(action11)

        Dim action12 As New action_legendkey_top(ResolverActionAttributes.None)
        _actions.Add(action12)

        Dim action13 As New action_oleobject_top(ResolverActionAttributes.None)
        _actions.Add(action13)

        Dim action14 As New action_oleobjects_top(ResolverActionAttributes.None)
        _actions.Add(action14)

        Dim action15 As New action_plotarea_top(ResolverActionAttributes.None)
        _actions.Add(action15)

        ' The only registration whose result is ObjectType.
        Dim action16 As New action_range_top(ResolverActionAttributes.None)
        _actions.Add(action16)

        Dim action17 As New action_shape_top(ResolverActionAttributes.None)
        _actions.Add(action17)

        Dim action18 As New action_shaperange_top(ResolverActionAttributes.None)
        _actions.Add(action18)

        ' The window action is the last of the nineteen, matching the last id in SubjectTypeIds.
        Dim action19 As New action_window_top(ResolverActionAttributes.None)
        _actions.Add(action19)

    End Sub

    ''' <summary>
    ''' The fixed member name shared by all nineteen actions.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Top"
        End Get
    End Property

    ''' <summary>
    ''' Joins the nineteen subject ids with commas and no spaces, in the same order as
    ''' InitializeMetadata; an id present in one list but not the other leaves the two out of step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' For three ids A, B and C this pattern would give "A,B,C": commas only between items,
            ' none after the window id.
            Return ExcelApplicationType.Id + "," +
                    ExcelAxisType.Id + "," +
                    ExcelAxisTitleType.Id + "," +
                    ExcelChartAreaType.Id + "," +
                    ExcelChartObjectType.Id + "," +
                    ExcelChartObjectsType.Id + "," +
                    ExcelChartTitleType.Id + "," +
                    ExcelDataLabelType.Id + "," +
                    ExcelDisplayUnitLabelType.Id + "," +
                    ExcelLegendType.Id + "," +
                    ExcelLegendEntryType.Id + "," +
                    ExcelLegendKeyType.Id + "," +
                    ExcelOLEObjectType.Id + "," +
                    ExcelOLEObjectsType.Id + "," +
                    ExcelPlotAreaType.Id + "," +
                    ExcelRangeType.Id + "," +
                    ExcelShapeType.Id + "," +
                    ExcelShapeRangeType.Id + "," +
                    ExcelWindowType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lists every result type the actions can produce: Double for eighteen actions and Object for
    ''' the range action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType.ID and DoubleType.id differ from other uses only in letter case, which
            ' Visual Basic ignores, so they name the same members.
            Return DoubleType.Id + "," + ObjectType.ID
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; the instance TypeId below returns the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.top"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, so both give "excel.top".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single lower-case key, "top", unlike the capitalised Name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "top"
        End Get
    End Property

End Class
