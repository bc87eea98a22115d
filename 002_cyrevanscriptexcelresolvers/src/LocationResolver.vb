' Routes the script name Location to four Excel subjects: a chart, a horizontal page break, a
' pivot table and a vertical page break. InitializeMetadata registers one action per subject and
' attaches Where and Name parameters only to the chart action. For charts, Location is invoked as
' a method with one or two parsed arguments, and the result is typed as a chart. For page breaks
' it is a property holding a range, and for a pivot table a property holding a string.
' ResultTypeIds lists the union of these result types, and each action's CanHandle accepts only
' the previous result whose type id equals its own subject id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LocationResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actionChart = New action_chart_location(Nothing)
        ' Execute reads Where from param1 and Name from param2, matching the order in which they
        ' are added here.
        Dim paramWhere = New ElementResolverParameter("Where",  ExcelXlChartLocationType.Id, False)
        actionChart.Add(paramWhere)
        Dim paramName = New ElementResolverParameter("Name", ObjectType.Id, False)
        actionChart.Add(paramName)
        _actions.Add(actionChart)
        ' The page-break and pivot-table actions take no parameters and work as property get/set
        ' steps.
        Dim actionHpagebreak = New action_hpagebreak_location(Nothing)
        _actions.Add(actionHpagebreak)
        Dim actionPivottable = New action_pivottable_location(Nothing)
        _actions.Add(actionPivottable)
        Dim actionVpagebreak = New action_vpagebreak_location(Nothing)
        _actions.Add(actionVpagebreak)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            return "Location"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The four ids are joined by commas in the same order as the actions are added to
            ' _actions.
            Return ExcelChartType.Id + "," + ExcelHPageBreakType.Id + "," + ExcelPivotTableType.Id + "," + ExcelVPageBreakType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Chart results come from the chart action, range results from the two page-break
            ' actions, and string results from the pivot-table action.
            return ExcelChartType.Id + "," + ExcelRangeType.Id + "," + StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            return "excel.location"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            return Id
        End Get
    End Property

    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "location"
        End Get
    End Property

    
    Class action_chart_location
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelChartType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            ' Has1Params is tested first, so the two-argument form runs only when Has1Params is
            ' False and Has2Params is True. With neither, no branch runs, resolved is not set
            ' here, and whatever accessor.result already held is returned.
            If (accessor.Has1Params) Then
                Dim xlChart As Object = accessor.prev.result.Obj
                Dim where = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The variable is declared As Object, so Location is bound at run time on the
                ' chart, and whatever it returns is wrapped with ExcelChartType.Result.
                Dim val = xlChart.Location(where)
                accessor.result = ExcelChartType.Result(val)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim xlChart As Object = accessor.prev.result.Obj
                Dim where = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim name = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both parsed arguments are passed positionally, Where first and then Name.
                Dim val = xlChart.Location(where,name)
                accessor.result = ExcelChartType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

    Class action_hpagebreak_location
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, ExcelRangeType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelHPageBreakType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' The value, a range, comes from AnyVal and is assigned as it is.
                Dim str As Object = accessor.value.AnyVal
                Dim apply = accessor.prev.result.Obj
                apply.Location = str

                ' After assignment the accessor result is the page-break subject, not the range
                ' that was set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                Dim value = apply.Location


                ' Reads wrap the property value as a range, matching the result type given to the
                ' base constructor.
                accessor.result = ExcelRangeType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

    Class action_pivottable_location
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' For a pivot table the value is read from StrVal and passed through
                ' UndoubleQuotes, so the property is set from a String.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim apply = accessor.prev.result.Obj
                apply.Location = str

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                Dim value = apply.Location


                ' The read value is typed as a string result, not as a range as for page breaks.
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

    Class action_vpagebreak_location
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, ExcelRangeType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelVPageBreakType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' Handled the same way as the horizontal page-break action: the AnyVal value is
                ' kept As Object and assigned with no conversion.
                Dim str As Object = accessor.value.AnyVal
                Dim apply = accessor.prev.result.Obj
                apply.Location = str

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                Dim value = apply.Location


                ' A read gives an ExcelRangeType result, as it does for horizontal page breaks.
                accessor.result = ExcelRangeType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

End Class
