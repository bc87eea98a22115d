' Supplies the script engine's Copy operation for fourteen kinds of wrapped Excel objects, from
' charts and OLE objects to ranges, shapes and sheets. InitializeMetadata puts one nested action
' per subject type into _actions, adding positional parameter descriptors where Copy takes
' arguments. Each action's CanHandle accepts an accessor only when the previous accessor's result
' carries that action's subject TypeId. Execute then takes that result's Obj, calls Copy on it,
' stores a new result on the accessor and sets accessor.resolved. The actions differ mainly in
' what they hand back: the original result for chaining, Copy's return wrapped as ObjectType, or
' an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types


''' <summary>
''' The MEF Export attribute registers this class under the IElementResolver contract, so a
''' composition container can supply it wherever IElementResolver instances are imported.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CopyResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Script-facing name of the operation. Each nested action below is one variant of it, picked
    ''' by the type of the value it is called on.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Copy"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated list of fourteen subject type ids. Each id has exactly one action in
    ''' InitializeMetadata whose CanHandle tests that same id, so adding or removing a type means
    ''' changing both places together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id & "," & _
                   ExcelChartAreaType.Id & "," & _
                   ExcelChartObjectType.Id & "," & _
                   ExcelChartObjectsType.Id & "," & _
                   ExcelChartsType.Id & "," & _
                   ExcelOLEObjectType.Id & "," & _
                   ExcelOLEObjectsType.Id & "," & _
                   ExcelPointType.Id & "," & _
                   ExcelRangeType.Id & "," & _
                   ExcelSeriesType.Id & "," & _
                   ExcelShapeType.Id & "," & _
                   ExcelSheetsType.Id & "," & _
                   ExcelWorksheetType.Id & "," & _
                   ExcelWorksheetsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so other code can refer to the resolver's id without an instance. TypeId returns
    ''' this same value, so the instance id and the shared id cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.copy"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "copy"
        End Get
    End Property

    ''' <summary>
    ''' Builds the action list, one action per id in SubjectTypeIds. Execute reads script arguments
    ''' by position (param1, then param2), so the order of the Add calls on an action must match the
    ''' order in which its Execute passes arguments to Copy. Types whose Copy takes no arguments get
    ''' no descriptors.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' chart.copy
        Dim action_chart_copy As New action_chart_copy(ResolverActionAttributes.None)
        ' chart's Execute has branches for zero, one and two arguments. A script may therefore
        ' give no argument, one argument, which reaches Copy as its first parameter in the Before
        ' slot, or both.
        action_chart_copy.Add(New ElementResolverParameter("Before", ObjectType.Id, False))
        action_chart_copy.Add(New ElementResolverParameter("After", ObjectType.Id, False))
        ' The action is added to _actions only after its descriptors, so the list never holds a
        ' half-built action.
        _actions.Add(action_chart_copy)

        ' chartarea.copy
        Dim action_chartarea_copy As New action_chartarea_copy(ResolverActionAttributes.None)
        _actions.Add(action_chartarea_copy)

        ' chartobject.copy
        Dim action_chartobject_copy As New action_chartobject_copy(ResolverActionAttributes.None)
        _actions.Add(action_chartobject_copy)

        ' chartobjects.copy
        Dim action_chartobjects_copy As New action_chartobjects_copy(ResolverActionAttributes.None)
        _actions.Add(action_chartobjects_copy)

        ' charts.copy
        Dim action_charts_copy As New action_charts_copy(ResolverActionAttributes.None)
        action_charts_copy.Add(New ElementResolverParameter("Before", ObjectType.Id, False))
        action_charts_copy.Add(New ElementResolverParameter("After", ObjectType.Id, False))
        _actions.Add(action_charts_copy)

        ' oleobject.copy
        Dim action_oleobject_copy As New action_oleobject_copy(ResolverActionAttributes.None)
        _actions.Add(action_oleobject_copy)

        ' oleobjects.copy
        Dim action_oleobjects_copy As New action_oleobjects_copy(ResolverActionAttributes.None)
        _actions.Add(action_oleobjects_copy)

        ' point.copy
        Dim action_point_copy As New action_point_copy(ResolverActionAttributes.None)
        _actions.Add(action_point_copy)

        ' range.copy( RANGE )
        Dim action_range_copy As New action_range_copy(ResolverActionAttributes.None)
        ' Range is the only type with a single descriptor. This matches action_range_copy.Execute,
        ' which handles zero or one argument only.
        action_range_copy.Add(New ElementResolverParameter("Destination", ObjectType.Id, False))
        _actions.Add(action_range_copy)

        ' series.copy
        Dim action_series_copy As New action_series_copy(ResolverActionAttributes.None)
        _actions.Add(action_series_copy)

        ' shape.copy
        Dim action_shape_copy As New action_shape_copy(ResolverActionAttributes.None)
        _actions.Add(action_shape_copy)

        ' sheets.copy
        Dim action_sheets_copy As New action_sheets_copy(ResolverActionAttributes.None)
        ' Sheets, Worksheet and Worksheets repeat the Before/After pair. Their Execute methods use
        ' the same zero/one/two argument branches as chart.copy.
        action_sheets_copy.Add(New ElementResolverParameter("Before", ObjectType.Id, False))
        action_sheets_copy.Add(New ElementResolverParameter("After", ObjectType.Id, False))
        _actions.Add(action_sheets_copy)

        ' worksheet.copy
        Dim action_worksheet_copy As New action_worksheet_copy(ResolverActionAttributes.None)
        action_worksheet_copy.Add(New ElementResolverParameter("Before", ObjectType.Id, False))
        action_worksheet_copy.Add(New ElementResolverParameter("After", ObjectType.Id, False))
        _actions.Add(action_worksheet_copy)

        ' worksheets.copy
        Dim action_worksheets_copy As New action_worksheets_copy(ResolverActionAttributes.None)
        action_worksheets_copy.Add(New ElementResolverParameter("Before", ObjectType.Id, False))
        action_worksheets_copy.Add(New ElementResolverParameter("After", ObjectType.Id, False))
        _actions.Add(action_worksheets_copy)
    End Sub

    ''' <summary>
    ''' Copy for a single chart. The chart's own result is handed back unchanged, so after the copy
    ''' the next step in a script chain still works on the same chart, not on anything Copy returns.
    ''' </summary>
    Public Class action_chart_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The third argument is the same id that CanHandle tests. Keep the two equal if the
            ' subject type ever changes, or the action will be registered for one type and accept
            ' another.
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches on the TypeId of the previous accessor's result, so this action applies only
            ' when the preceding step produced an ExcelChartType value. accessor.prev and its
            ' result are dereferenced with no null check, so this action relies on a preceding
            ' step existing.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches on how many arguments the script supplied. When none of the three checks
            ' holds, Copy is not called, accessor.resolved keeps whatever value it had, and the
            ' accessor's existing result is returned.
            If accessor.Has0Params Then

                ' Copy runs only for its effect. Its return value is not kept, and accessor.result
                ' becomes the previous step's result.
                Dim obj = accessor.prev.result.Obj
                '-- body
                obj.Copy() 
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj = accessor.prev.result.Obj
                ' A single argument goes through ScriptUtils.ParseAccessorParam and becomes Copy's
                ' first parameter, the slot described as Before.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                '-- body
                obj.Copy(param1)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                ' With two arguments, both are parsed before the call. They are passed in the
                ' Before, After order that InitializeMetadata registered.
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                '-- body
                obj.Copy(param1,param2)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            ' The value returned is the same object stored on accessor.result, so a caller reading
            ' either one sees the same result.
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a chart area, which takes no arguments. Unlike chart.copy, the value Copy returns
    ''' becomes the result, wrapped by ObjectType.Result. The next step in a chain therefore works
    ''' on that return value rather than on the chart area.
    ''' </summary>
    Public Class action_chartarea_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            ' No argument count is checked. Copy is called with no arguments whatever the script
            ' supplied, and resolved is set in every case.
            Dim obj = accessor.prev.result.Obj
            '-- body
            Dim result = obj.Copy()
            '-- end body
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for one chart object. It follows the chartarea.copy pattern: no arguments, and Copy's
    ''' return value wrapped as an ObjectType result.
    ''' </summary>
    Public Class action_chartobject_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelChartObjectType. A chart object collection
            ' is handled by action_chartobjects_copy instead.
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            Dim obj = accessor.prev.result.Obj
            '-- body
            Dim result = obj.Copy()
            '-- end body
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy on a collection of chart objects. It takes no arguments, and Copy's return is wrapped
    ''' as ObjectType, the same as for a single chart object.
    ''' </summary>
    Public Class action_chartobjects_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            Dim obj = accessor.prev.result.Obj
            '-- body
            Dim result = obj.Copy()
            '-- end body
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a charts collection. It takes the same optional Before/After arguments as
    ''' chart.copy and hands back the collection's own result unchanged.
    ''' </summary>
    Public Class action_charts_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, EmptyType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero, one or two arguments select the matching Copy overload. If none of the checks
            ' holds, nothing is called and resolved stays as it was.
            If accessor.Has0Params Then

                Dim obj = accessor.prev.result.Obj
                '-- body
                obj.Copy() 
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                '-- body
                obj.Copy(param1)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Both arguments are parsed independently. The first fills the Before slot and the
                ' second fills After.
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                '-- body
                obj.Copy(param1,param2)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a single OLE object. It takes no arguments and passes on the value Copy returns,
    ''' wrapped with ObjectType.Result.
    ''' </summary>
    Public Class action_oleobject_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            Dim obj = accessor.prev.result.Obj
            '-- body
            Dim result = obj.Copy()
            '-- end body
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy on an OLE object collection. Any script arguments are ignored, and the wrapped Copy
    ''' return becomes the accessor's result.
    ''' </summary>
    Public Class action_oleobjects_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            Dim obj = accessor.prev.result.Obj
            '-- body
            Dim result = obj.Copy()
            '-- end body
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a chart point. It takes no arguments, and the step's result is Copy's return
    ''' wrapped as ObjectType, not the point itself.
    ''' </summary>
    Public Class action_point_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            Dim obj = accessor.prev.result.Obj
            '-- body
            Dim result = obj.Copy()
            '-- end body
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a range. Both branches wrap Copy's return value with ObjectType.Result instead of
    ''' passing the range on. For example, range.Copy(dest) parses dest, calls Copy(destination),
    ''' and the next accessor sees an ObjectType result rather than an ExcelRangeType one.
    ''' </summary>
    Public Class action_range_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no arguments, Copy is called with no destination. With one argument, the
            ' argument is parsed and passed as Destination. If neither check holds, Copy is not
            ' called and the accessor keeps its earlier result and resolved flag.
            If accessor.Has0Params Then

                Dim obj = accessor.prev.result.Obj
                '-- body
                Dim result = obj.Copy() 
                '-- end body
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj = accessor.prev.result.Obj
                ' The single script argument is parsed before use. Whatever
                ' ScriptUtils.ParseAccessorParam yields is passed to Copy as the destination.
                Dim destination = ScriptUtils.ParseAccessorParam(accessor.param1)
                '-- body
                Dim result = obj.Copy(destination)
                '-- end body
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a chart series. It takes no arguments, and Copy's return is wrapped as ObjectType
    ''' and becomes the step's result.
    ''' </summary>
    Public Class action_series_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            Dim obj = accessor.prev.result.Obj
            '-- body
            Dim result = obj.Copy()
            '-- end body
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a shape, called with no arguments. The step's result is EmptyType.Result(), so the
    ''' chain gets neither the shape nor anything Copy returns.
    ''' </summary>
    Public Class action_shape_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            
            ' Script arguments are not read here, and Copy's return value, if any, is discarded.
            Dim obj = accessor.prev.result.Obj
            '-- body
            obj.Copy() 
            '-- end body
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a sheets collection. It accepts optional Before/After arguments, and the
    ''' collection's own result is passed on so the chain can continue on the same sheets.
    ''' </summary>
    Public Class action_sheets_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, EmptyType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Argument count picks the Copy overload. If no branch matches, nothing runs and the
            ' accessor's prior result is returned.
            If accessor.Has0Params Then

                Dim obj = accessor.prev.result.Obj
                '-- body
                obj.Copy() 
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                '-- body
                obj.Copy(param1)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                '-- body
                obj.Copy(param1,param2)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a single worksheet. For example, worksheet.Copy(x) with one argument satisfies
    ''' Has1Params, parses x, and calls Copy(param1). accessor.result is set back to the worksheet's
    ''' own result, so the next step still sees ExcelWorksheetType.
    ''' </summary>
    Public Class action_worksheet_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero, one or two arguments are passed straight through to Copy in the Before, After
            ' order. Any other case leaves resolved untouched.
            If accessor.Has0Params Then

                Dim obj = accessor.prev.result.Obj
                '-- body
                obj.Copy() 
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                '-- body
                obj.Copy(param1)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                '-- body
                obj.Copy(param1,param2)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
        
    End Class

    ''' <summary>
    ''' Copy for a worksheets collection. It handles arguments the same way as worksheet.copy and
    ''' hands back the collection's own result after the copy.
    ''' </summary>
    Public Class action_worksheets_copy : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, EmptyType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The branch taken depends only on the argument count. Each branch ends by setting
            ' accessor.result to the previous result and resolved to True.
            If accessor.Has0Params Then

                Dim obj = accessor.prev.result.Obj
                '-- body
                obj.Copy() 
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                '-- body
                obj.Copy(param1)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                '-- body
                obj.Copy(param1,param2)
                '-- end body
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
        
    End Class

End Class
