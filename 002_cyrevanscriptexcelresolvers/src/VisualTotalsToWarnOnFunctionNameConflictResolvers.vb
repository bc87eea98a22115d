' Exposes several scripting members of an Excel-style object model (pivot table VisualTotals,
' worksheet-function VLookup, application Volatile, Wait and WarnOnFunctionNameConflict,
' VPageBreaks, chart Walls) as resolvers exported through MEF under IElementResolver. Each
' resolver fills its inherited _actions list in InitializeMetadata with nested
' ElementResolverAction subclasses. Each action's CanHandle accepts a call only when the previous
' element in the accessor chain produced the matching subject type id. Its Execute then uses late
' binding on that previous result's Obj to get, set or call the member of the same name. Execute
' wraps the outcome as a typed result in accessor.result and marks accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF discover this class as an IElementResolver, so it is registered
''' only by being in this assembly, with no explicit list of resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class VisualTotalsResolver : Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers one action with no declared parameters, so VisualTotals is handled as a property
    ''' that can be read or assigned, not as a method call; the 0 argument is passed straight to the
    ''' action's constructor as its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_pivottable_visualtotals(0)
        _actions.Add(resolver)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "VisualTotals"
        End Get
    End Property

    ''' <summary>
    ''' The subject type id here must match the id that the action's CanHandle compares against; if
    ''' the two differ, the resolver would be offered for subjects its action then rejects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id is the value TypeId returns, so other code can name this resolver's type id
    ''' without creating an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.visualtotals"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "visualtotals"
        End Get
    End Property

    ''' <summary>
    ''' The base constructor receives a label, the attributes, the subject type id and the result
    ''' type id, in that order; the two ids repeat the outer resolver's SubjectTypeIds and
    ''' ResultTypeIds.
    ''' </summary>
    Public Class action_pivottable_visualtotals : Inherits ElementResolverAction


        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, _
                       ExcelPivotTableType.Id, _
                       BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only the type id of the previous chain element is tested; a pivot table result such
            ' as ExcelPivotTableType.Id passes, and any other subject, including a Boolean from an
            ' earlier step, returns False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return False
            End If

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The same action serves both reading and writing, and the accessor's isSettingValue
            ' flag picks the branch.
            If accessor.isSettingValue Then
                ' Write object property
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' Because obj is typed Object, this assignment is bound at run time, so the String
                ' produced from the script value is converted to the property's own type by late
                ' binding rather than at compile time.
                obj.VisualTotals = arg1

                ' After a write, the chain result stays the pivot table itself, not the Boolean
                ' that was written, so a following element in the chain still sees the pivot table
                ' subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read object property
                Dim obj As Object = accessor.prev.result.Obj
                Dim propVal As Object = obj.VisualTotals
                ' On read, the raw late-bound value is wrapped by BooleanType.Result, which gives
                ' it the Boolean type id declared as this resolver's ResultTypeIds.
                accessor.result = BooleanType.Result(propVal)
                accessor.resolved = True
            End If

            ' Both branches assign accessor.result before this line, so the returned value is
            ' always either the subject (write) or the wrapped Boolean (read).
            Return accessor.result

        End Function
    End Class

End Class


<Export(GetType(IElementResolver))> _
Public Class VLookupResolver : Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Declares four parameters named Arg1 to Arg4, all of ObjectType, matching the up-to-four
    ''' arguments that Execute forwards to VLookup.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_worksheetfunction_vlookup(0)

        Dim param1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        resolver.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        resolver.Add(param2)
        Dim param3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        resolver.Add(param3)
        Dim param4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        resolver.Add(param4)

        _actions.Add(resolver)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "VLookup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.vlookup"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "vlookup"
        End Get
    End Property

    Public Class action_worksheetfunction_vlookup : Inherits ElementResolverAction


        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, _
                       ExcelWorksheetFunctionType.Id, _
                       ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Accepts the call only when the previous element produced a worksheet-function
            ' object.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The parameter count decides which overload is called; three arguments call VLookup
            ' without a fourth argument, so the callee's own default for that argument applies.
            If accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' Each raw accessor parameter passes through ScriptUtils.ParseAccessorParam before
                ' the call, in order, so param1 becomes the first VLookup argument, param2 the
                ' second, and so on.
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Late-bound call on the worksheet-function object; whatever it returns, including
                ' an error value, is stored as an ObjectType result without inspection.
                Dim propVal As Object = obj.VLookup(arg1, arg2, arg3)
                accessor.result = ObjectType.Result(propVal)

                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim propVal As Object = obj.VLookup(arg1, arg2, arg3, arg4)
                accessor.result = ObjectType.Result(propVal)

                accessor.resolved = True
            End If

            ' With any other parameter count neither branch runs, so resolved is not set here and
            ' accessor.result is returned unchanged from whatever it held before.
            Return accessor.result

        End Function
    End Class

End Class


<Export(GetType(IElementResolver))> _
Public Class VolatileResolver : Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_application_volatile(0)

        ' A single optional-looking Volatile parameter is declared, but Execute handles both zero
        ' and one supplied arguments by checking the count itself.
        Dim param1 As New ElementResolverParameter("Volatile", ObjectType.Id, False)
        resolver.Add(param1)

        _actions.Add(resolver)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Volatile"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The declared result type is EmptyType because Volatile returns nothing useful;
            ' Execute instead leaves the application object as the chain result.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.volatile"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "volatile"
        End Get
    End Property

    Public Class action_application_volatile : Inherits ElementResolverAction


        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, _
                       ExcelApplicationType.Id, _
                       EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' With no arguments, Volatile is called with none, leaving the argument to the
            ' callee's default.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                obj.Volatile()

                ' Keeping the previous result lets the script continue the chain on the same
                ' application object after the call.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Volatile(arg1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Inherits the collection resolver base rather than AbstractExcelResolver, because the result is a
''' page-break collection reached from four different subject kinds.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class VPageBreaksResolver : Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds one action per subject type (charts, sheets, worksheet, worksheets); at most one of
    ''' them accepts a given call, since each CanHandle tests a different type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver_charts As New action_charts_vpagebreaks(0)
        _actions.Add(resolver_charts)
        Dim resolver_sheets As New action_sheets_vpagebreaks(0)
        _actions.Add(resolver_sheets)
        Dim resolver_worksheet As New action_worksheet_vpagebreaks(0)
        _actions.Add(resolver_worksheet)
        Dim resolver_worksheets As New action_worksheets_vpagebreaks(0)
        _actions.Add(resolver_worksheets)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "VPageBreaks"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject ids are joined with commas in the same order as the actions are added,
            ' e.g. the charts id, then sheets, worksheet and worksheets, giving a four-entry list.
            Return ExcelChartsType.Id & "," & ExcelSheetsType.Id & "," & ExcelWorksheetType.Id & "," & ExcelWorksheetsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelVPageBreaksType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.vpagebreaks"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "vpagebreaks"
        End Get
    End Property

    ''' <summary>
    ''' Handles VPageBreaks on a charts collection; the other three nested actions differ only in
    ''' the subject type id they test.
    ''' </summary>
    Public Class action_charts_vpagebreaks : Inherits ElementResolverAction

        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, ExcelVPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for an exact match on the charts type id; a single worksheet
            ' subject is left to action_worksheet_vpagebreaks.
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then Return True Else Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' The property is read by late binding and has no write branch, so an assignment to
            ' VPageBreaks is still handled here as a read.
            Dim propVal As Object = obj.VPageBreaks
            ' Wrapping with ExcelVPageBreaksType.Result gives the collection the type id that
            ' later elements in the chain can test in their own CanHandle.
            accessor.result = ExcelVPageBreaksType.Result(propVal)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class
    Public Class action_sheets_vpagebreaks : Inherits ElementResolverAction

        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ExcelVPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then Return True Else Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim propVal As Object = obj.VPageBreaks
            accessor.result = ExcelVPageBreaksType.Result(propVal)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class
    Public Class action_worksheet_vpagebreaks : Inherits ElementResolverAction

        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelVPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True Else Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' The worksheet action reads VPageBreaks the same way, so all four subjects yield
            ' results of the same page-break type.
            Dim propVal As Object = obj.VPageBreaks
            accessor.result = ExcelVPageBreaksType.Result(propVal)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Public Class action_worksheets_vpagebreaks : Inherits ElementResolverAction

        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ExcelVPageBreaksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then Return True Else Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim propVal As Object = obj.VPageBreaks
            accessor.result = ExcelVPageBreaksType.Result(propVal)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class
End Class



<Export(GetType(IElementResolver))> _
Public Class WaitResolver : Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Declares one parameter named Time of ObjectType, which Execute forwards as Wait's only
    ''' argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_application_wait(0)

        Dim param1 As New ElementResolverParameter("Time", ObjectType.Id, False)
        resolver.Add(param1)

        _actions.Add(resolver)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Wait"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Wait's return is wrapped as a Boolean result, unlike Volatile, which returns the
            ' application object.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.wait"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "wait"
        End Get
    End Property

    Public Class action_application_wait : Inherits ElementResolverAction


        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, _
                       ExcelApplicationType.Id, _
                       BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' No parameter count is checked here, so param1 is always parsed and passed, even when
            ' the script supplied no argument.
            Dim obj As Object = accessor.prev.result.Obj
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The late-bound call blocks for as long as the application's Wait runs before the
            ' result is wrapped.
            Dim propVal As Object = obj.Wait(arg1)
            accessor.result = BooleanType.Result(propVal)

            ' Resolved is set unconditionally, since there is no count-based branch that could
            ' skip the call.
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class


<Export(GetType(IElementResolver))> _
Public Class WallsResolver : Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers a single action, so Walls resolves only from a chart subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver_chart As New action_chart_walls(0)
        _actions.Add(resolver_chart)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Walls"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelWallsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.walls"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "walls"
        End Get
    End Property

    Public Class action_chart_walls : Inherits ElementResolverAction

        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelWallsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact chart type id is accepted; a charts collection is rejected here.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True Else Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Walls is read through late binding, and the returned object is wrapped as
            ' ExcelWallsType so later chain elements can work on it.
            Dim propVal As Object = obj.Walls
            accessor.result = ExcelWallsType.Result(propVal)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class


<Export(GetType(IElementResolver))> _
Public Class WarnOnFunctionNameConflictResolver : Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' One action with no parameters, so the member is treated as a readable and assignable
    ''' property of the application.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolver As New action_application_warnonfunctionnameconflict(0)
        _actions.Add(resolver)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WarnOnFunctionNameConflict"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.warnonfunctionnameconflict"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "warnonfunctionnameconflict"
        End Get
    End Property

    Public Class action_application_warnonfunctionnameconflict : Inherits ElementResolverAction


        ' constructors
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, _
                       ExcelApplicationType.Id, _
                       BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Follows the same read/write split as VisualTotals: isSettingValue selects the
            ' assignment branch.
            If accessor.isSettingValue Then
                ' Write object property
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' The value passed through UndoubleQuotes is held as a String and converted to the
                ' property's type by late binding during this assignment.
                obj.WarnOnFunctionNameConflict = arg1
                ' A write leaves the application object as the chain result, so further elements
                ' can continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read object property
                Dim obj As Object = accessor.prev.result.Obj
                ' The read returns the property's current value, wrapped as a Boolean result that
                ' matches ResultTypeIds.
                Dim propVal As Object = obj.WarnOnFunctionNameConflict
                accessor.result = BooleanType.Result(propVal)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class

End Class
