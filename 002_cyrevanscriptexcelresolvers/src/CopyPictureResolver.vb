' Exposes the spreadsheet CopyPicture call to the script engine as one resolver covering seven
' subject kinds: charts, chart objects, chart object collections, OLE objects, OLE object
' collections, ranges and shapes. MEF discovers the class through its export, and
' InitializeMetadata registers one nested action per subject kind, each describing its optional
' positional parameters. At run time an action's CanHandle matches the type id of the previous
' step's result. Its Execute then picks a CopyPicture overload by how many arguments the script
' supplied, parsing each one first. Chart and shape actions hand the subject back for further
' chaining, while the others wrap whatever CopyPicture returns as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The export contract is IElementResolver, so the container finds this class under that interface
''' rather than under its concrete type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CopyPictureResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list. Parameters are added in the order they reach CopyPicture:
    ''' the first Add describes param1 and the second describes param2, so reordering the Adds
    ''' changes which script argument is documented for which slot. Every parameter here gets False
    ''' as its third constructor argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The chart action is the only one that describes three parameters, which matches the
        ' three-argument branch in its Execute.
        Dim chartAction As New action_chart_copypicture(ResolverActionAttributes.None)
        chartAction.Add(New ElementResolverParameter("Appearance", ExcelXlPictureAppearanceType.Id, False))
        chartAction.Add(New ElementResolverParameter("Format", ExcelXlCopyPictureFormatType.Id, False))
        chartAction.Add(New ElementResolverParameter("Size", ExcelXlPictureAppearanceType.Id, False))
        _actions.Add(chartAction)

        ' Chart objects, their collections, OLE objects, their collections and ranges all declare
        ' the same two parameters, Appearance then Format, matching the two-argument limit of
        ' their Execute methods.
        Dim chartObjectAction As New action_chartobject_copypicture(ResolverActionAttributes.None)
        chartObjectAction.Add(New ElementResolverParameter("Appearance", ExcelXlPictureAppearanceType.Id, False))
        chartObjectAction.Add(New ElementResolverParameter("Format", ExcelXlCopyPictureFormatType.Id, False))
        _actions.Add(chartObjectAction)

        Dim chartObjectsAction As New action_chartobjects_copypicture(ResolverActionAttributes.None)
        chartObjectsAction.Add(New ElementResolverParameter("Appearance", ExcelXlPictureAppearanceType.Id, False))
        chartObjectsAction.Add(New ElementResolverParameter("Format", ExcelXlCopyPictureFormatType.Id, False))
        _actions.Add(chartObjectsAction)

        Dim oleObjectAction As New action_oleobject_copypicture(ResolverActionAttributes.None)
        oleObjectAction.Add(New ElementResolverParameter("Appearance", ExcelXlPictureAppearanceType.Id, False))
        oleObjectAction.Add(New ElementResolverParameter("Format", ExcelXlCopyPictureFormatType.Id, False))
        _actions.Add(oleObjectAction)

        Dim oleObjectsAction As New action_oleobjects_copypicture(ResolverActionAttributes.None)
        oleObjectsAction.Add(New ElementResolverParameter("Appearance", ExcelXlPictureAppearanceType.Id, False))
        oleObjectsAction.Add(New ElementResolverParameter("Format", ExcelXlCopyPictureFormatType.Id, False))
        _actions.Add(oleObjectsAction)

        Dim rangeAction As New action_range_copypicture(ResolverActionAttributes.None)
        rangeAction.Add(New ElementResolverParameter("Appearance", ExcelXlPictureAppearanceType.Id, False))
        rangeAction.Add(New ElementResolverParameter("Format", ExcelXlCopyPictureFormatType.Id, False))
        _actions.Add(rangeAction)

        ' Unlike the other actions, both shape parameters are typed with ObjectType.Id rather than
        ' the picture appearance and copy format type ids.
        Dim shapeAction As New action_shape_copypicture(ResolverActionAttributes.None)
        shapeAction.Add(New ElementResolverParameter("Appearance", ObjectType.Id, False))
        shapeAction.Add(New ElementResolverParameter("Format", ObjectType.Id, False))
        _actions.Add(shapeAction)
    End Sub

    ''' <summary>
    ''' Display name of the resolver; TypeId below is the separate identifier string.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CopyPicture"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated list of the seven subject type ids, one for each action registered in
    ''' InitializeMetadata. Supporting a new subject kind needs both an entry here and a matching
    ''' action there.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id & "," & ExcelChartObjectType.Id & "," & ExcelChartObjectsType.Id & "," & _
            ExcelOLEObjectType.Id & "," & ExcelOLEObjectsType.Id & "," & _
                                    ExcelRangeType.Id & "," & ExcelShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The resolver as a whole declares ObjectType as its result type, even though the chart and
    ''' shape actions return their subject unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to this resolver's id without an instance; TypeId returns the
    ''' same value, so the two cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.copypicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Single image key for the resolver.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "copypicture"
        End Get
    End Property

    ''' <summary>
    ''' Runs CopyPicture on a chart subject. Its base constructor passes EmptyType.Id where the
    ''' object-returning actions pass ObjectType.Id, consistent with Execute producing no new value.
    ''' </summary>
    Public Class action_chart_copypicture
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step's result carries the chart type id. It reads
        ''' accessor.prev.result without a check, so a previous step holding a result must exist
        ''' before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Chooses the CopyPicture call from the argument count: zero, one, two or three. Each
        ''' argument goes through ScriptUtils.ParseAccessorParam before being passed. The call's
        ''' return value is discarded and accessor.result is set to the previous result, so the
        ''' chart stays the current value; a chained call after copypicture on a chart therefore
        ''' operates on that same chart. With four or more arguments no branch runs: resolved is
        ''' left as it was and whatever accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim chart = accessor.prev.result.Obj
                chart.CopyPicture()

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim chart = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                chart.CopyPicture(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim chart = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                chart.CopyPicture(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim chart = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                chart.CopyPicture(param1, param2, param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for a single chart object subject; it handles at most two arguments, one fewer than
    ''' the chart action.
    ''' </summary>
    Public Class action_chartobject_copypicture
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only the chart object type id, so a chart or a chart object collection is
        ''' handled by its own action instead.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Calls CopyPicture with none, one or two parsed arguments and wraps the call's return
        ''' value with ObjectType.Result, so the next step works on that value rather than on the
        ''' chart object. Three or more arguments match no branch; resolved is then not set here and
        ''' accessor.result is returned as it stood.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim chartobject = accessor.prev.result.Obj
                Dim obj = chartobject.CopyPicture()
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim chartobject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = chartobject.CopyPicture(param1)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim chartobject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj = chartobject.CopyPicture(param1, param2)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for a collection of chart objects; only the subject type id and the action name
    ''' differ from the single chart object action.
    ''' </summary>
    Public Class action_chartobjects_copypicture
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' An exact type id comparison, so a single chart object never reaches this action even
        ''' though both call CopyPicture.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' CopyPicture is invoked on the collection object itself, not on each member, and its
        ''' return value becomes a generic object result. An unsupported argument count leaves
        ''' accessor untouched apart from the returned value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim chartobjects = accessor.prev.result.Obj
                Dim obj = chartobjects.CopyPicture()
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim chartobjects = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = chartobjects.CopyPicture(param1)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim chartobjects = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj = chartobjects.CopyPicture(param1, param2)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for a single OLE object subject, registered with ObjectType.Id as its result type,
    ''' like the chart object actions.
    ''' </summary>
    Public Class action_oleobject_copypicture
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Routes only previous results typed as a single OLE object; the collection type has its
        ''' own action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Up to two parsed arguments are forwarded; the value CopyPicture returns is wrapped by
        ''' ObjectType.Result and stored as this step's result. With no matching branch, resolved
        ''' keeps its earlier value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim oleobject = accessor.prev.result.Obj
                Dim obj = oleobject.CopyPicture()
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim oleobject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = oleobject.CopyPicture(param1)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim oleobject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj = oleobject.CopyPicture(param1, param2)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for an OLE object collection; its parameters and branches mirror the single OLE
    ''' object action.
    ''' </summary>
    Public Class action_oleobjects_copypicture
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only the OLE objects collection type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' CopyPicture runs on the collection as a whole. With zero, one or two arguments the
        ''' wrapped return value replaces the subject as the current result, so later steps cannot
        ''' continue on the collection from here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim oleobjects = accessor.prev.result.Obj
                Dim obj = oleobjects.CopyPicture()
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim oleobjects = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = oleobjects.CopyPicture(param1)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim oleobjects = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj = oleobjects.CopyPicture(param1, param2)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for a range subject, returning a generic object like the chart object and OLE
    ''' actions.
    ''' </summary>
    Public Class action_range_copypicture
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only the range type id set by the previous step.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Parsed arguments are passed positionally, first Appearance then Format as declared in
        ''' InitializeMetadata. For example, a call with one argument takes the Has1Params branch,
        ''' so only that single parsed value is passed and the remaining parameter is left to
        ''' CopyPicture's own handling.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim range = accessor.prev.result.Obj
                Dim obj = range.CopyPicture()
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim range = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = range.CopyPicture(param1)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim range = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj = range.CopyPicture(param1, param2)
                accessor.result = ObjectType.Result(obj)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shape action; like the chart action it is built with EmptyType.Id and keeps its subject as
    ''' the result.
    ''' </summary>
    Public Class action_shape_copypicture
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matches only the shape type id; CopyPicture on a shape is handled by no other action in
        ''' this resolver.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Accepts zero, one or two parsed arguments, discards CopyPicture's return value and
        ''' reuses the previous result, so the shape remains available for chained calls. Three or
        ''' more arguments fall through every branch and return accessor.result without marking it
        ''' resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim shape = accessor.prev.result.Obj
                shape.CopyPicture()

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim shape = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                shape.CopyPicture(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim shape = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                shape.CopyPicture(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
