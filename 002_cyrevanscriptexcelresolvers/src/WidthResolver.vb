' Exposes a scripting element that reads, and for most supported Excel object kinds also writes,
' the Width of a live object produced by the previous step of an accessor chain.
' InitializeMetadata registers one nested action per subject type, and SubjectTypeIds lists the
' same sixteen type ids. Each action's CanHandle accepts the accessor only when the previous
' result carries that action's own type id, and its Execute does a late-bound Width access on that
' result's Obj. Reads are wrapped as Double results, except ranges, which are wrapped as Object.
' Writes pass the incoming Double to Width and hand back the previous result unchanged.
Imports cyrevan.script.common

''' <summary>
''' Width Resolver
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class WidthResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list with one instance of each nested action, sixteen in all,
    ''' registered in the same order as the ids in SubjectTypeIds. Every action gets attributes 0,
    ''' the zero value of ResolverActionAttributes. Supporting another object kind means adding both
    ''' a nested action here and its type id in SubjectTypeIds, so the two lists keep matching.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_application_width = New action_application_width(0)
        _actions.Add(action)

        ' Axis is the first of the read-only actions; legendentry, legendkey and range follow the
        ' same read-only pattern further down.
        Dim action1 As action_axis_width = New action_axis_width(0)
        _actions.Add(action1)

        Dim action2 As action_chartarea_width = New action_chartarea_width(0)
        _actions.Add(action2)

        Dim action3 As action_chartobject_width = New action_chartobject_width(0)
        _actions.Add(action3)

        Dim action4 As action_chartobjects_width = New action_chartobjects_width(0)
        _actions.Add(action4)

        Dim action5 As action_graphic_width = New action_graphic_width(0)
        _actions.Add(action5)

        Dim action6 As action_legend_width = New action_legend_width(0)
        _actions.Add(action6)

        Dim action7 As action_legendentry_width = New action_legendentry_width(0)
        _actions.Add(action7)

        Dim action8 As action_legendkey_width = New action_legendkey_width(0)
        _actions.Add(action8)

        Dim action9 As action_oleobject_width = New action_oleobject_width(0)
        _actions.Add(action9)

        Dim action10 As action_oleobjects_width = New action_oleobjects_width(0)
        _actions.Add(action10)

        Dim action11 As action_plotarea_width = New action_plotarea_width(0)
        _actions.Add(action11)

        ' Range is the only registered action whose declared result type is ObjectType, which is
        ' why ResultTypeIds lists ObjectType beside DoubleType.
        Dim action12 As action_range_width = New action_range_width(0)
        _actions.Add(action12)

        Dim action13 As action_shape_width = New action_shape_width(0)
        _actions.Add(action13)

        Dim action14 As action_shaperange_width = New action_shaperange_width(0)
        _actions.Add(action14)

        Dim action15 As action_window_width = New action_window_width(0)
        _actions.Add(action15)

    End Sub

    ''' <summary>
    ''' Display name of the resolver, distinct from the lower-case key returned by Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Width"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined ids of every Excel object kind this resolver covers, rebuilt on each read. For
    ''' example, a previous result typed with ExcelShapeType matches an entry here and is then
    ''' claimed by action_shape_width, whose CanHandle tests exactly that id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id & "," _
                                 & ExcelAxisType.Id & "," _
                                 & ExcelChartAreaType.Id & "," _
                                 & ExcelChartObjectType.Id & "," _
                                 & ExcelChartObjectsType.Id & "," _
                                 & ExcelGraphicType.Id & "," _
                                 & ExcelLegendType.Id & "," _
                                 & ExcelLegendEntryType.Id & "," _
                                 & ExcelLegendKeyType.Id & "," _
                                 & ExcelOLEObjectType.Id & "," _
                                 & ExcelOLEObjectsType.Id & "," _
                                 & ExcelPlotAreaType.Id & "," _
                                 & ExcelRangeType.Id & "," _
                                 & ExcelShapeType.Id & "," _
                                 & ExcelShapeRangeType.Id & "," _
                                 & ExcelWindowType.Id
        End Get
    End Property

    ''' <summary>
    ''' Two result kinds can come out of a read: Double from fifteen of the actions, and Object from
    ''' the range action alone.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id & "," & ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key, readable without an instance; TypeId returns it, so instance-level and
    ''' type-level lookups see the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.width"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "width"
        End Get
    End Property

#Region "Width Actions"
    ''' <summary>
    ''' Width action for the application object, one of the twelve actions with both a read and a
    ''' write branch. It is registered with ExcelApplicationType as its subject and DoubleType as
    ''' its result.
    ''' </summary>
    Public Class action_application_width
        Inherits ElementResolverAction
        ''' <summary>
        ''' Passes the subject name, the caller's attributes, the single subject type id it accepts
        ''' and its result type id to the base ElementResolverAction.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Claims the access only when the preceding step's result carries the application type id.
        ''' It reads accessor.prev.result, so it expects a previous step with a result; the
        ''' resolver, scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' In set mode, writes the incoming value to Width and keeps the previous result as the
        ''' accessor's result. In get mode, reads Width and wraps it with DoubleType.Result. Worked
        ''' case: reading a width of 1024.5 stores a Double result holding 1024.5, while setting 800
        ''' stores the untouched previous result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                ' The incoming value is taken from DoubleVal and held as a Double for the
                ' late-bound property set on the next line.
                Dim value As Double = accessor.value.DoubleVal
                ' Obj holds the live object; because it is declared As Object, the Width access
                ' below is late-bound and resolved by name at run time.
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                ' Handing back the previous result, not the assigned number, lets a following step
                ' keep operating on the same application object.
                accessor.result = accessor.prev.result
                ' resolved is set only after the property access returns. No handler exists here,
                ' so an exception from the late-bound call propagates and this method never
                ' reaches the flag.
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                ' The value stays untyped here; turning it into the script's Double result is left
                ' to DoubleType.Result.
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Axis width is exposed for reading only: Execute has no set branch and never inspects
    ''' isSettingValue.
    ''' </summary>
    Public Class action_axis_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            ' Accepts only a previous result typed with ExcelAxisType; any other type id makes
            ' this action decline.
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads obj.Width and wraps it as Double whatever mode the accessor is in. accessor.value
        ''' is not used, so a write routed here leaves the axis unchanged and yields its current
        ''' width.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim width As Object = obj.Width
            accessor.result = DoubleType.Result(width)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart area width action with both a read and a write branch, registered with
    ''' ExcelChartAreaType as its subject and DoubleType as its result.
    ''' </summary>
    Public Class action_chartarea_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelChartAreaType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same two-mode logic as the application action, applied to a chart area object. Example:
        ''' setting 300 assigns 300 to Width and leaves accessor.result pointing at the chart area
        ''' result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                ' DoubleVal supplies the incoming script value as a Double, so the late-bound
                ' setter on the next lines always receives a Double.
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                ' The chart area result itself, not the number, becomes the outcome of the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart object width action, readable and writable, registered with ExcelChartObjectType as
    ''' its subject and DoubleType as its result.
    ''' </summary>
    Public Class action_chartobject_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelChartObjectType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A read boxes the object's Width and passes it to DoubleType.Result. A write assigns the
        ''' Double from accessor.value and keeps the previous result as the outcome.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound read; a missing member or a failure inside the object surfaces as an
                ' exception from this line.
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Subject is the chart objects collection type, not a single chart object, so Width is read or
    ''' written on whatever object that collection result holds.
    ''' </summary>
    Public Class action_chartobjects_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelChartObjectsType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Follows the same two branches as the single chart object action; only the accepted type
        ''' id differs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Graphic width action with read and write branches, registered with ExcelGraphicType as its
    ''' subject.
    ''' </summary>
    Public Class action_graphic_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelGraphicType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Chooses its branch solely from isSettingValue: true assigns Width from DoubleVal and
        ''' returns the previous result, false returns Width wrapped as a Double result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Legend width action, readable and writable, registered with ExcelLegendType as its subject.
    ''' </summary>
    Public Class action_legend_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legend", attributes, ExcelLegendType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Both branches set resolved to True and end by returning accessor.result, so the value
        ''' returned always equals what was stored on the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Legend entry width is read-only here: there is no set branch and isSettingValue is never
    ''' checked.
    ''' </summary>
    Public Class action_legendentry_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendEntryType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Always reads Width from the legend entry and wraps it as Double, whatever value the
        ''' accessor carries.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim width As Object = obj.Width
            accessor.result = DoubleType.Result(width)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Legend key width is likewise read-only: Execute performs only the read path.
    ''' </summary>
    Public Class action_legendkey_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendKeyType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads Width late-bound and stores a Double result; accessor.value plays no part.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim width As Object = obj.Width
            accessor.result = DoubleType.Result(width)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE object width action with read and write branches, registered with ExcelOLEObjectType as
    ''' its subject.
    ''' </summary>
    Public Class action_oleobject_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEObjectType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Setting 150 assigns 150 to the OLE object's Width and keeps the OLE object result as
        ''' accessor.result; reading wraps the current Width as a Double.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Subject is the OLE objects collection type; Width is applied to the object held by that
    ''' collection result.
    ''' </summary>
    Public Class action_oleobjects_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEObjectsType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same two branches as the single OLE object action; only the accepted type id differs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Plot area width action with read and write branches, registered with ExcelPlotAreaType as
    ''' its subject.
    ''' </summary>
    Public Class action_plotarea_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelPlotAreaType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Read returns a Double result built from the late-bound Width. Write stores the incoming
        ''' Double and keeps the plot area result so later steps still address the plot area.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Range width is read-only here and is the only action declaring ObjectType.Id as its result,
    ''' matching the ObjectType.Result call in Execute.
    ''' </summary>
    Public Class action_range_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Has no set branch, so isSettingValue and accessor.value are ignored and the current
        ''' width is always returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim width As Object = obj.Width
            ' Wrapped with ObjectType.Result, not DoubleType.Result, so the value reaches the
            ' script without being typed as Double; this agrees with the result id given to the
            ' base constructor.
            accessor.result = ObjectType.Result(width)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shape width action with read and write branches, registered with ExcelShapeType as its
    ''' subject.
    ''' </summary>
    Public Class action_shape_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Worked case: for a shape 120.5 wide, a read stores a Double result holding 120.5; a
        ''' write of 200 assigns 200 and returns the shape result unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shape range width action, readable and writable, registered with ExcelShapeRangeType as its
    ''' subject.
    ''' </summary>
    Public Class action_shaperange_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeRangeType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Uses the same late-bound get and set as the single shape action; only the accepted type
        ''' id differs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Window width action with read and write branches, registered with ExcelWindowType as its
    ''' subject.
    ''' </summary>
    Public Class action_window_width
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Boolean
            If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A write assigns the Double from DoubleVal to Width and keeps the window result. A read
        ''' wraps the current Width with DoubleType.Result. Either way resolved becomes True only
        ''' after the late-bound access returns.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                   ByVal scope As Scope, _
                                   ByVal context As ElementContext, _
                                   ByVal accessor As ElementAccessor) _
          As Object

            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim obj As Object = accessor.prev.result.Obj
                obj.Width = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim width As Object = obj.Width
                accessor.result = DoubleType.Result(width)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

#End Region

End Class
