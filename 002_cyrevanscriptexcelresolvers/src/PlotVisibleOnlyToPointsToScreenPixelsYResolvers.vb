' Teaches the script engine five members of spreadsheet objects: PlotVisibleOnly on a chart, Pmt
' on the worksheet function object, Points on a series or shape node, and PointsToScreenPixelsX
' and PointsToScreenPixelsY on a pane or window. Each resolver class is exported through MEF as an
' IElementResolver. Its InitializeMetadata fills the inherited _actions list with one nested
' action per subject type and attaches typed parameter descriptors where the member takes
' arguments. An action's CanHandle accepts an element only when the previous step in the accessor
' chain produced the matching subject type id. Execute then takes that step's Obj, calls the
' member on it, wraps the return in the declared result type, stores it in accessor.result and
' sets accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' PlotVisibleOnly
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PlotVisibleOnlyResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers a single action with no parameter descriptors, so PlotVisibleOnly is reachable
    ''' from a chart subject only.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_chart_plotvisibleonly As New action_chart_plotvisibleonly(0)
        _actions.Add(action_chart_plotvisibleonly)
        
    End Sub

    ''' <summary>
    ''' The script-facing member name this resolver answers to; it matches the property read and
    ''' written in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PlotVisibleOnly"
        End Get
    End Property

    ''' <summary>
    ''' A single type id here, which agrees with the one chart action registered in
    ''' InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

''' <summary>
''' Shared so the id can be read without an instance; TypeId below returns this same string.
''' </summary>
Public Shared ReadOnly Property Id() As String
Get
Return "excel.plotvisibleonly"
End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

''' <summary>
''' Key for the image shown for this member, kept in lower case like the Id suffix.
''' </summary>
Public Overrides Readonly Property ImageKeys() As String
Get
Return "plotvisibleonly"
End Get
End Property

    ''' <summary>
    ''' Handles both reading and assigning PlotVisibleOnly on the chart object produced by the
    ''' previous step of the chain.
    ''' </summary>
    Public Class action_chart_plotvisibleonly
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject name, subject type id and result type id passed here repeat what the
            ' outer resolver reports through SubjectTypeIds and ResultTypeIds, so the two must be
            ' changed together.
            MyBase.New("chart", attributes, ExcelChartType.Id, _
                BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Matching is an exact string comparison of type ids; a previous result of any other type,
        ''' even one holding a chart-like object, is refused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The same action serves both directions: an assignment in the script takes the first
            ' branch, a plain read takes the second.
            If accessor.isSettingValue Then
                ' The Boolean is turned into text first, so True becomes "True" through CStr
                ' before ScriptUtils.UndoubleQuotes sees it; the property then receives that
                ' string, not a Boolean.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                
                Dim obj = accessor.prev.result.Obj
                obj.PlotVisibleOnly = val
                
                ' After an assignment the chain's result stays the chart itself rather than the
                ' Boolean just written, so a step following the assignment still operates on the
                ' chart.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim ret = obj.PlotVisibleOnly
                
                ' The read path wraps the property value with BooleanType.Result, which matches
                ' the BooleanType.Id result type declared above.
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            End If
            ' Returns the same object stored in accessor.result, so callers can use either the
            ' return value or the accessor.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Pmt
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PmtResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares five parameters in call order: the first three typed as DoubleType and the last two
    ''' as ObjectType. Execute forwards them positionally, so reordering these descriptors changes
    ''' which argument lands where.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_pmt As New action_worksheetfunction_pmt(0)
        Dim Arg1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_pmt.Add(Arg1)
        Dim Arg2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_pmt.Add(Arg2)
        Dim Arg3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction_pmt.Add(Arg3)
        Dim Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_pmt.Add(Arg4)
        Dim Arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_pmt.Add(Arg5)
        _actions.Add(action_worksheetfunction_pmt)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Pmt"
        End Get
    End Property

    ''' <summary>
    ''' Pmt is resolved only on the worksheet function object, not on a range or cell.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
Get
Return "excel.pmt"
End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

Public Overrides Readonly Property ImageKeys() As String
Get
Return "pmt"
End Get
End Property

    ''' <summary>
    ''' Forwards a Pmt call with three, four or five arguments to the worksheet function object and
    ''' returns the number as a double.
    ''' </summary>
    Public Class action_worksheetfunction_pmt
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, _
                DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The branch is picked by argument count, checked as 3, then 4, then 5. A call with fewer
        ''' than three or more than five arguments enters no branch: accessor.resolved is not set
        ''' and whatever accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            
            If accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                ' Each raw argument goes through ScriptUtils.ParseAccessorParam before the call;
                ' with three arguments, param1 to param3 map to Arg1 to Arg3.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                
                Dim ret = obj.Pmt(param1, param2, param3)
                
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                
                ' Four arguments pass Arg1 to Arg4; the fifth optional argument is left out of the
                ' call rather than sent as a placeholder.
                Dim ret = obj.Pmt(param1, param2, param3, param4)
                
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                
                Dim ret = obj.Pmt(param1, param2, param3, param4, param5)
                
                ' All three branches wrap the result the same way, so the script always sees a
                ' DoubleType result regardless of argument count.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Points
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PointsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Two actions are registered. The series one declares an Index parameter typed as ObjectType
    ''' so a single point can be picked, while the shape node one declares none.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_series_points As New action_series_points(0)
        Dim Index As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_series_points.Add(Index)
        _actions.Add(action_series_points)
        
        Dim action_shapenode_points As New action_shapenode_points(0)
        _actions.Add(action_shapenode_points)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Points"
        End Get
    End Property

    ''' <summary>
    ''' Returns both subject type ids joined by a comma, one for each action added in
    ''' InitializeMetadata; adding a third subject type needs both a new action and a new entry
    ''' here.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSeriesType.Id & "," & ExcelShapeNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
Get
Return "excel.points"
End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

Public Overrides Readonly Property ImageKeys() As String
Get
Return "points"
End Get
End Property

    ''' <summary>
    ''' Reads Points on a series either as the whole collection or indexed by one argument.
    ''' </summary>
    Public Class action_series_points
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, _
                ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelSeriesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            
            ' With no arguments the Points member itself is returned; with one argument, for
            ' example Points(2), the parsed index is passed to it and the single point comes back.
            ' Any other count leaves the accessor unresolved.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                
                Dim ret = obj.Points
                
                ' Both forms are wrapped as ObjectType, so the script cannot tell a collection
                ' from a single point by the result type id.
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                
                Dim ret = obj.Points(param1)
                
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Reads Points on a shape node; it declares no parameter, so it has no indexed form.
    ''' </summary>
    Public Class action_shapenode_points
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenode", attributes, ExcelShapeNodeType.Id, _
                ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeNodeType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' No argument count is checked here: Points is always read without an index, and any
        ''' arguments supplied in the script are not passed on.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            
            Dim ret = obj.Points
            
            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
        
    End Class

End Class

''' <summary>
''' PointsToScreenPixelsX
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PointsToScreenPixelsXResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action receives its own ElementResolverParameter instance (Points and Points_), so the
    ''' two actions never share one descriptor object even though both describe the same integer
    ''' argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_pane_pointstoscreenpixelsx As New action_pane_pointstoscreenpixelsx(0)
        Dim Points As New ElementResolverParameter("Points", IntegerType.Id, False)
        action_pane_pointstoscreenpixelsx.Add(Points)
        _actions.Add(action_pane_pointstoscreenpixelsx)
        
        Dim action_window_pointstoscreenpixelsx As New action_window_pointstoscreenpixelsx(0)
        Dim Points_ As New ElementResolverParameter("Points", IntegerType.Id, False)
        action_window_pointstoscreenpixelsx.Add(Points_)
        _actions.Add(action_window_pointstoscreenpixelsx)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PointsToScreenPixelsX"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Pane and window are both accepted as subjects; CanHandle in each nested action
            ' decides which of the two handles a given element.
            Return ExcelPaneType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
Get
Return "excel.pointstoscreenpixelsx"
End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

Public Overrides Readonly Property ImageKeys() As String
Get
Return "pointstoscreenpixelsx"
End Get
End Property

    ''' <summary>
    ''' Converts a point measurement on a pane to a horizontal screen pixel position and returns it
    ''' as an integer.
    ''' </summary>
    Public Class action_pane_pointstoscreenpixelsx
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, _
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPaneType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike Pmt, this Execute does not check the argument count; it always reads
        ''' accessor.param1 and makes the call, so the single Points argument is assumed to be
        ''' present.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            Dim Points = ScriptUtils.ParseAccessorParam(accessor.param1)
            
            Dim ret = obj.PointsToScreenPixelsX(Points)
            
            ' The return is wrapped by IntegerType.Result, matching the IntegerType result type
            ' declared for both actions.
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same conversion as the pane action, selected when the previous step produced a window
    ''' instead of a pane.
    ''' </summary>
    Public Class action_window_pointstoscreenpixelsx
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, _
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads only param1 and calls the member directly; the code is identical to the pane
        ''' version apart from the type tested in CanHandle.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            Dim Points = ScriptUtils.ParseAccessorParam(accessor.param1)
            
            Dim ret = obj.PointsToScreenPixelsX(Points)
            
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' PointsToScreenPixelsY
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PointsToScreenPixelsYResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Mirrors the X resolver: one pane action and one window action, each with its own integer
    ''' Points descriptor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_pane_pointstoscreenpixelsy As New action_pane_pointstoscreenpixelsy(0)
        Dim Points As New ElementResolverParameter("Points", IntegerType.Id, False)
        action_pane_pointstoscreenpixelsy.Add(Points)
        _actions.Add(action_pane_pointstoscreenpixelsy)
        
        Dim action_window_pointstoscreenpixelsy As New action_window_pointstoscreenpixelsy(0)
        Dim Points_ As New ElementResolverParameter("Points", IntegerType.Id, False)
        action_window_pointstoscreenpixelsy.Add(Points_)
        _actions.Add(action_window_pointstoscreenpixelsy)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PointsToScreenPixelsY"
        End Get
    End Property

    ''' <summary>
    ''' Lists the same two subject types as the X resolver, and any change to one list should be
    ''' made to both.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPaneType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
Get
Return "excel.pointstoscreenpixelsy"
End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

Public Overrides Readonly Property ImageKeys() As String
Get
Return "pointstoscreenpixelsy"
End Get
End Property

    ''' <summary>
    ''' Converts a point measurement on a pane to a vertical screen pixel position.
    ''' </summary>
    Public Class action_pane_pointstoscreenpixelsy
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, _
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPaneType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' As with the X version, param1 is always read without checking how many arguments the
        ''' script supplied.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            Dim Points = ScriptUtils.ParseAccessorParam(accessor.param1)
            
            Dim ret = obj.PointsToScreenPixelsY(Points)
            
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Vertical conversion for a window subject, chosen by CanHandle when the previous result
    ''' carries the window type id.
    ''' </summary>
    Public Class action_window_pointstoscreenpixelsy
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, _
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Identical to the pane Execute except for the subject it is reached from; the result is
        ''' again wrapped as an integer and the accessor is marked resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            Dim Points = ScriptUtils.ParseAccessorParam(accessor.param1)
            
            Dim ret = obj.PointsToScreenPixelsY(Points)
            
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
