''' <summary>
''' Exposes a Height element to the scripting engine for sixteen Excel object kinds, exported
''' through MEF as an IElementResolver so a composition container can find it. InitializeMetadata
''' fills the inherited _actions list with one nested action per subject kind, and SubjectTypeIds
''' joins the same sixteen type ids. Each action's CanHandle compares the type id of the accessor's
''' previous result with its own subject id. Its Execute then reads Height from that previous object
''' or, where a setter branch exists, assigns Height from the accessor's value. A read stores a
''' wrapped result in accessor.result, while a write keeps the previous result so the chain stays on
''' the same object.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class HeightResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per supported subject kind, and every action here is built with the
    ''' Getter attribute. Supporting another Excel type means writing a nested action class below,
    ''' adding an instance of it here, and appending its id to SubjectTypeIds so that both lists
    ''' cover the same types.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Actions go into _actions in the same order their ids appear in SubjectTypeIds, with
        ' application first and window last.
        Dim act0 As New action_application_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act0)
        ' The axis action's Execute has no setter branch, so it only ever reads Height.
        Dim act1 As New action_axis_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act1)
        Dim act2 As New action_chartarea_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act2)
        Dim act3 As New action_chartobject_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act3)
        Dim act4 As New action_chartobjects_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act4)
        Dim act5 As New action_graphic_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act5)
        Dim act6 As New action_legend_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act6)
        ' Legend entries and legend keys, like axes, are handled by read-only actions whose
        ' Execute ignores isSettingValue.
        Dim act7 As New action_legendentry_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act7)
        Dim act8 As New action_legendkey_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act8)
        Dim act9 As New action_oleobject_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act9)
        Dim act10 As New action_oleobjects_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act10)
        Dim act11 As New action_plotarea_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act11)
        ' This is the only action declared with an ObjectType result rather than DoubleType, which
        ' is why ResultTypeIds lists both.
        Dim act12 As New action_range_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act12)
        Dim act13 As New action_shape_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act13)
        Dim act14 As New action_shaperange_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act14)
        ' The window action closes the list and matches the last id in SubjectTypeIds.
        Dim act15 As New action_window_height(cyrevan.script.common.ResolverActionAttributes.Getter)
        _actions.Add(act15)
    End Sub

    ''' <summary>
    ''' Fixed element name reported through the inherited Name contract. It is independent of the Id
    ''' string below, which uses a different case and a prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Height"
        End Get
    End Property
    ''' <summary>
    ''' Comma-separated list with no spaces between entries. It holds one id for each action
    ''' registered in InitializeMetadata, so a new subject kind needs its id appended with a leading
    ''' comma.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id & "," & _
ExcelAxisType.Id & "," & _
ExcelChartAreaType.Id & "," & _
ExcelChartObjectType.Id & "," & _
ExcelChartObjectsType.Id & "," & _
ExcelGraphicType.Id & "," & _
ExcelLegendType.Id & "," & _
ExcelLegendEntryType.Id & "," & _
ExcelLegendKeyType.Id & "," & _
ExcelOLEObjectType.Id & "," & _
ExcelOLEObjectsType.Id & "," & _
ExcelPlotAreaType.Id & "," & _
ExcelRangeType.Id & "," & _
ExcelShapeType.Id & "," & _
ExcelShapeRangeType.Id & "," & _
ExcelWindowType.Id
        End Get
    End Property
    ''' <summary>
    ''' Holds two ids because fifteen actions produce DoubleType results while the range action
    ''' produces an ObjectType result. Dropping ObjectType here would leave the range action's
    ''' result type unlisted.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.DoubleType.Id & "," & cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can refer to the resolver id without an instance. TypeId returns this
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.height"
        End Get
    End Property
    ''' <summary>
    ''' Delegates to the shared Id so the instance identifier and the type-level identifier always
    ''' match.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' A single image key, shared by every subject kind this resolver covers.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "height"
        End Get
    End Property

    'start define special type actions
    Public Class action_application_height
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Passes a lowercase label, the attributes given in InitializeMetadata, the application
        ''' type id as subject and DoubleType as result to the base action.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Matches only on the type id of the previous step's result and ignores resolver, scope
        ''' and context. accessor.prev and its result must be non-null, because both are
        ''' dereferenced before the comparison.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Branches on accessor.isSettingValue. An assignment writes Height and hands back the
        ''' previous result, while a plain read wraps Height as a Double result. Both paths set
        ''' accessor.resolved and return the object just stored in accessor.result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                ' The double is held as a Double for the Height assignment below.
                Dim paramValue As Double = accessor.value.DoubleVal
                ' Height is called on whatever object the previous result carries in Obj. For the
                ' application action, that object is the one whose type id passed CanHandle.
                Dim target = accessor.prev.result.Obj
                target.Height = paramValue
                ' Returning the subject instead of the new height lets the next step keep working
                ' on the same object. For example, assigning 600 leaves accessor.result as the
                ' application result, not as a Double 600.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                ' For example, if Height returns 768, accessor.result becomes
                ' DoubleType.Result(768) and is also the return value.
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Read-only action for axes. Execute has no setter branch and reads Height whatever
    ''' isSettingValue holds.
    ''' </summary>
    Public Class action_axis_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Same type-id test as the other actions, here against the axis id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The previous result is read and wrapped, and the accessor's value is never consulted.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim value = target.Height
            ' For example, an axis Height of 200.25 becomes DoubleType.Result(200.25).
            accessor.result = cyrevan.script.common.DoubleType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Chart-area action with both a read branch and a write branch.
    ''' </summary>
    Public Class action_chartarea_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the chart-area id. An axis or legend
            ' result falls through to False here.
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The write branch runs only when the accessor is marked as setting a value. Otherwise
            ' the current height is reported.
            If accessor.isSettingValue = True Then
                ' DoubleVal is read before the target is fetched, so if that conversion fails, the
                ' chart area has not been touched.
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                target.Height = paramValue
                ' The chart-area result itself is passed along, so a later step in the same
                ' expression still sees the chart area.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                ' The getter leaves the previous result untouched and replaces accessor.result
                ' with the wrapped height.
                Dim value = target.Height
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Single chart-object action. Its subject id is distinct from the chart-objects collection
    ''' action that follows.
    ''' </summary>
    Public Class action_chartobject_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A single chart object matches here, and the collection type is checked separately by
            ' the next action.
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                ' Assigning 150 sets the chart object's Height to 150.0 and returns the
                ' chart-object result, not the number.
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                ' The read height is wrapped as a Double result, matching the DoubleType id given
                ' to the base constructor.
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Collection-level action. Its Execute calls Height directly on the chart-objects collection
    ''' object rather than on a member of it.
    ''' </summary>
    Public Class action_chartobjects_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the collection type id passes. A single chart object is handled by the previous
            ' action.
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' The assignment goes to the collection object's own Height, with no loop over
                ' members in this code.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Graphic action with read and write branches, constructed like the other Double-valued
    ''' actions.
    ''' </summary>
    Public Class action_graphic_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This is the sole test for graphic results, and nothing else about the graphic is
            ' inspected before Execute runs.
            If accessor.prev.result.TypeId = ExcelGraphicType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' Writes the converted Double to the graphic's Height. The result is then reset to
                ' the previous graphic result.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Legend action. Unlike the legend-entry and legend-key actions below, it accepts writes.
    ''' </summary>
    Public Class action_legend_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("legend", attributes, ExcelLegendType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Legend entries and legend keys carry their own ids and do not match here.
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' When setting, the legend's Height receives the DoubleVal of accessor.value, for
                ' example 90 becomes 90.0.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                ' When reading, the legend height is wrapped as a Double result.
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Read-only action for legend entries. Execute has no branch on isSettingValue.
    ''' </summary>
    Public Class action_legendentry_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches legend-entry results only.
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            ' Height is read on every call, including when the accessor is marked as setting a
            ' value.
            Dim value = target.Height
            accessor.result = cyrevan.script.common.DoubleType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Read-only action for legend keys, structured like the legend-entry action.
    ''' </summary>
    Public Class action_legendkey_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches legend-key results only.
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            ' The height is always read and never written here, then wrapped as a Double.
            Dim value = target.Height
            accessor.result = cyrevan.script.common.DoubleType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' OLE-object action with read and write branches. The plural collection has its own action
    ''' next.
    ''' </summary>
    Public Class action_oleobject_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the single OLE-object id is accepted. The collection id is checked by the next
            ' action.
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' The converted value is assigned to the OLE object's Height before the result is
                ' reset to the subject.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' OLE-objects collection action. Execute calls Height directly on the collection object.
    ''' </summary>
    Public Class action_oleobjects_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only the collection id.
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' Assigns to the collection object's Height, and the collection result is then
                ' handed back for chaining.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Plot-area action with read and write branches.
    ''' </summary>
    Public Class action_plotarea_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only plot-area results pass. A chart-area result, which is a separate type id, does
            ' not match.
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' Sets the plot area's Height. For example, a value of 120 leaves Height at 120.0
                ' and accessor.result at the plot-area result.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                ' On a read, the plot-area height comes back as a Double result.
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Range action. It is read-only and is the only action whose result type is ObjectType rather
    ''' than DoubleType.
    ''' </summary>
    Public Class action_range_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Range results are matched by their own type id like every other subject kind.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' There is no setter branch, so the range is only read, and no conversion to Double
        ''' happens before wrapping.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim value = target.Height
            ' The raw Height value is wrapped with ObjectType.Result, matching the ObjectType
            ' result id passed to the base constructor.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Shape action. A range of shapes is handled by the separate shaperange action below.
    ''' </summary>
    Public Class action_shape_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only single-shape results match. Shape ranges carry their own id.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' Sets the shape's Height. For example, assigning 72.5 stores 72.5 and returns the
                ' shape result unchanged.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                ' For example, a shape 72.5 high yields DoubleType.Result(72.5).
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Shape-range action. Execute calls Height directly on the shape-range object.
    ''' </summary>
    Public Class action_shaperange_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts shape-range results only. A single shape falls to the shape action.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' Assigns the converted value to the shape range's own Height property.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
    ''' <summary>
    ''' Window action. It is the last one registered and uses the last id in SubjectTypeIds.
    ''' </summary>
    Public Class action_window_height
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches only results tagged with the window type id.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                Dim paramValue As Double = accessor.value.DoubleVal
                Dim target = accessor.prev.result.Obj
                ' Writes the window's Height, then hands back the window result so the chain can
                ' continue on that window.
                target.Height = paramValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim target = accessor.prev.result.Obj
                Dim value = target.Height
                ' A window Height of 400 becomes DoubleType.Result(400), which is stored and
                ' returned.
                accessor.result = cyrevan.script.common.DoubleType.Result(value)
                accessor.resolved = True
                Return accessor.result
            End If
        End Function

    End Class
End Class
