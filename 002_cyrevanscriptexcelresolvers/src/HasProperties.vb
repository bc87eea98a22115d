' Exposes a set of yes/no style "Has…" properties of Excel objects to the script engine as
' MEF-exported element resolvers. Each resolver class registers its actions in InitializeMetadata,
' and each action declares the subject type it serves. CanHandle matches that type against the
' type id of the previous step's result, and Execute then reads or writes the property of the same
' name on the wrapped object in accessor.prev.result.Obj. A read wraps the value in a BooleanType
' or ObjectType result. A write assigns the property and hands the previous result on unchanged,
' so a script chain keeps working on the same object. Every path that matches marks the accessor
' as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF discovers this class through the IElementResolver contract; without the Export attribute the
''' resolver would never be composed into the engine.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class Has3DEffectResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per supported subject type, point first and then series, so a single
    ''' resolver name serves both kinds of object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Both actions are created with no special attributes; the subject and result types they
        ' handle are fixed in their constructors, not here.
        Dim pointAction As New action_point_has3deffect(ResolverActionAttributes.None)
        _actions.Add(pointAction)
        Dim seriesAction As New action_series_has3deffect(ResolverActionAttributes.None)
        _actions.Add(seriesAction)
    End Sub

    ''' <summary>
    ''' Reports the name of the property this resolver handles, which is also the member name
    ''' Execute reads and writes on the wrapped object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Has3DEffect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated list of the subject type ids; it must stay in step with the actions
            ' added in InitializeMetadata, or metadata would advertise a type that no action can
            ' handle.
            Return ExcelPointType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both the read and the write path end with a result typed against BooleanType, matching this
    ''' declared result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be used without an instance; TypeId below returns the same string,
    ''' which keeps the static and per-instance keys identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.has3deffect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The key is the lower-case form of the resolver name, matching the pattern of Id without its
    ''' "excel." prefix.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "has3deffect"
        End Get
    End Property

    ''' <summary>
    ''' Handles Has3DEffect when the previous step produced an Excel point.
    ''' </summary>
    Public Class action_point_has3deffect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes a label, the attributes, the subject type id and the result type id to the
            ' base action; the subject id here is the same one CanHandle checks.
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the preceding result is a point. For example, if a series came
            ' before, this returns False and the series action below gets the request instead.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A set request writes the property; any other request reads it.
            If accessor.isSettingValue Then
                ' The incoming value is taken as its BooleanVal and passed through UndoubleQuotes
                ' before assignment.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                ' The write goes straight to the object held by the previous result, so the change
                ' lands on the point the script is addressing.
                accessor.prev.result.Obj.Has3DEffect = setValue
                ' After a set, the result is the point itself rather than the new flag, so later
                ' steps in the chain still operate on that point.
                accessor.[result] = accessor.prev.[result]
                accessor.resolved = True
            Else
                ' Reads the current flag from the same object the setter would write to.
                Dim value = accessor.prev.result.Obj.Has3DEffect
                ' Wrapping in a BooleanType result keeps the reported type consistent with
                ' ResultTypeIds.
                accessor.[result] = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.[result]
        End Function
    End Class

    ''' <summary>
    ''' Same get/set logic as the point action, applied when the previous step produced a series.
    ''' </summary>
    Public Class action_series_has3deffect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a series result qualifies; a point falls through to False, so the two actions
            ' in this resolver never both claim the same step.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is read as a boolean and unquoted exactly as in the point action.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.Has3DEffect = setValue
                ' Passing the series back as the result lets a script keep chaining on it after
                ' the assignment.
                accessor.[result] = accessor.prev.[result]
                accessor.resolved = True
            Else
                ' Read path: the flag comes from the series object and is wrapped as a boolean
                ' below.
                Dim value = accessor.prev.result.Obj.Has3DEffect
                accessor.[result] = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.[result]
        End Function
    End Class
End Class

''' <summary>
''' Resolver for Has3DShading, which is offered only on chart groups.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class Has3DShadingResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A single action is registered, so chart groups are the only subject this resolver serves.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_chartgroup_has3dshading(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Has3DShading"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only one type id is listed, matching the single action above.
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.has3dshading"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "has3dshading"
        End Get
    End Property

    ''' <summary>
    ''' Reads or writes Has3DShading on a chart group found in the previous step.
    ''' </summary>
    Public Class action_chartgroup_has3dshading
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Rejects any subject whose type id is not the chart group id.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set value follows the same boolean-and-unquote route used by the other
                ' boolean resolvers here.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.Has3DShading = setValue
                ' The chart group, not the flag, becomes the result after a set, so the chain can
                ' continue on it.
                accessor.[result] = accessor.prev.[result]
                accessor.resolved = True
            Else
                ' Read path: the current flag is wrapped as a boolean result.
                Dim value = accessor.prev.result.Obj.Has3DShading
                accessor.[result] = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.[result]
        End Function
    End Class
End Class

''' <summary>
''' Resolver for HasArray on ranges; unlike the boolean resolvers it reports its result as
''' ObjectType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasArrayResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, for ranges only.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_range_hasarray(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasArray"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as ObjectType, so whatever HasArray returns is passed on
            ' without conversion to a boolean.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasarray"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasarray"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action for HasArray on a range.
    ''' </summary>
    Public Class action_range_hasarray
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Applies only when the previous step yielded a range.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no setter branch, so every call reads the value whatever isSettingValue says.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim value = accessor.prev.result.Obj.HasArray
            ' The raw value is wrapped as an ObjectType result, matching ResultTypeIds.
            accessor.[result] = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.[result]
        End Function
    End Class
End Class

''' <summary>
''' Resolver for HasAutoFormat on pivot tables, with the usual boolean get/set behaviour.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasAutoFormatResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, for pivot tables only.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pivottable_hasautoformat(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasAutoFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasautoformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasautoformat"
        End Get
    End Property

    ''' <summary>
    ''' Reads or writes HasAutoFormat on the pivot table produced by the previous step.
    ''' </summary>
    Public Class action_pivottable_hasautoformat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only pivot table subjects.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set value is the accessor's BooleanVal after UndoubleQuotes.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.HasAutoFormat = setValue
                ' The pivot table is returned as the result after a set, so later steps still
                ' address it.
                accessor.[result] = accessor.prev.[result]
                accessor.resolved = True
            Else
                ' Read path: the flag is taken from the pivot table and wrapped as a boolean.
                Dim value = accessor.prev.result.Obj.HasAutoFormat
                accessor.[result] = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.[result]
        End Function
    End Class
End Class

''' <summary>
''' Resolver for HasAxis on charts; it is the only one here that declares parameters and handles
''' zero, one or two index arguments.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasAxisResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares two parameters, Index1 and Index2, both typed ObjectType; Execute decides how many
    ''' were actually supplied by checking Has0Params, Has1Params and Has2Params.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_chart_hasaxis(ResolverActionAttributes.None)
        ' Each parameter is built from its name, its ObjectType type id and a False flag before
        ' being attached to the action.
        Dim index1Param As New ElementResolverParameter("Index1", ObjectType.Id, False)
        action.Add(index1Param)
        Dim index2Param As New ElementResolverParameter("Index2", ObjectType.Id, False)
        action.Add(index2Param)
        ' The action is added to _actions only after both parameters are attached, so it is
        ' registered with its full parameter list.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasAxis"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType rather than BooleanType, because an indexed read may return any value and
            ' it is wrapped without conversion.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasaxis"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasaxis"
        End Get
    End Property

    ''' <summary>
    ''' Dispatches HasAxis on a chart by argument count, for both reading and writing.
    ''' </summary>
    Public Class action_chart_hasaxis
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only chart subjects.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Branches first on get or set, then on how many index arguments came with the accessor.
        ''' </summary>
        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the boolean resolvers, the set value is taken from AnyVal, so it is not
                ' forced to a boolean before assignment.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                ' With no arguments, the plain property is assigned.
                If accessor.Has0Params Then
                    accessor.prev.result.Obj.HasAxis = setValue
                    accessor.[result] = accessor.prev.[result]
                    accessor.resolved = True
                ElseIf accessor.Has1Params Then
                    ' The single argument is parsed with ParseAccessorParam before it is used as
                    ' the property index.
                    Dim paramValue1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                    ' Assigns through the one-argument indexed form of HasAxis.
                    accessor.prev.result.Obj.HasAxis(paramValue1) = setValue
                    accessor.[result] = accessor.prev.[result]
                    accessor.resolved = True
                ElseIf accessor.Has2Params Then
                    ' Both arguments are parsed in order; for a script call like HasAxis(1, 2),
                    ' param1 and param2 become the two index values.
                    Dim paramValue1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim paramValue2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                    ' Assigns through the two-argument indexed form, with the indexes in the same
                    ' order as in the script.
                    accessor.prev.result.Obj.HasAxis(paramValue1, paramValue2) = setValue
                    ' As in the other cases, the chart remains the result so the chain continues
                    ' on it.
                    accessor.[result] = accessor.prev.[result]
                    accessor.resolved = True
                End If
            Else
                ' The read side mirrors the write side's argument-count dispatch. If none of the
                ' three counts matches, nothing is resolved and the existing accessor result is
                ' returned.
                If accessor.Has0Params Then
                    ' With no arguments, the property value is read directly.
                    Dim value = accessor.prev.result.Obj.HasAxis
                    accessor.[result] = ObjectType.Result(value)
                    accessor.resolved = True
                ElseIf accessor.Has1Params Then
                    ' One parsed argument is used as the index of the read.
                    Dim paramValue = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim value = accessor.prev.result.Obj.HasAxis(paramValue)
                    accessor.[result] = ObjectType.Result(value)
                    accessor.resolved = True
                ElseIf accessor.Has2Params Then
                    ' Two parsed arguments are passed in script order to the indexed read.
                    Dim paramValue1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim paramValue2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim value = accessor.prev.result.Obj.HasAxis(paramValue1, paramValue2)
                    ' Every read is wrapped as ObjectType, matching ResultTypeIds.
                    accessor.[result] = ObjectType.Result(value)
                    accessor.resolved = True
                End If
            End If
            Return accessor.[result]
        End Function
    End Class
End Class

''' <summary>
''' Resolver for HasBorderHorizontal on chart data tables, with boolean get/set behaviour.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasBorderHorizontalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action, for data tables only.
        Dim action As New action_datatable_hasborderhorizontal(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasBorderHorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The data table type id is shared with the outline and vertical border resolvers
            ' below, so a data table subject is offered all three.
            Return ExcelDataTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasborderhorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasborderhorizontal"
        End Get
    End Property

    ''' <summary>
    ''' Reads or writes HasBorderHorizontal on the data table from the previous step.
    ''' </summary>
    Public Class action_datatable_hasborderhorizontal
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only data table subjects.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set value is the accessor's BooleanVal after UndoubleQuotes.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.HasBorderHorizontal = setValue
                ' After a set, the data table stays the result so further border settings can be
                ' chained on it.
                accessor.[result] = accessor.prev.[result]
                accessor.resolved = True
            Else
                ' Read path: the flag is wrapped as a boolean result.
                Dim value = accessor.prev.result.Obj.HasBorderHorizontal
                accessor.[result] = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.[result]
        End Function
    End Class
End Class

''' <summary>
''' Resolver for HasBorderOutline on data tables; it has the same shape as the horizontal border
''' resolver and differs only in the property it touches.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasBorderOutlineResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, for data tables only.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_datatable_hasborderoutline(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasBorderOutline"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDataTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasborderoutline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasborderoutline"
        End Get
    End Property

    ''' <summary>
    ''' Reads or writes HasBorderOutline on the data table from the previous step.
    ''' </summary>
    Public Class action_datatable_hasborderoutline
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only data table subjects.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set value goes through the same boolean-and-unquote route as the sibling
                ' border resolvers.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.HasBorderOutline = setValue
                ' The data table is returned after a set so the chain continues on it.
                accessor.[result] = accessor.prev.[result]
                accessor.resolved = True
            Else
                ' Read path: the outline flag is wrapped as a boolean result.
                Dim value = accessor.prev.result.Obj.HasBorderOutline
                accessor.[result] = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.[result]
        End Function
    End Class
End Class

''' <summary>
''' Resolver for HasBorderVertical on data tables, the third of the border flag resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasBorderVerticalResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, for data tables only.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_datatable_hasbordervertical(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasBorderVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDataTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasbordervertical"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasbordervertical"
        End Get
    End Property

    ''' <summary>
    ''' Reads or writes HasBorderVertical on the data table from the previous step.
    ''' </summary>
    Public Class action_datatable_hasbordervertical
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only data table subjects.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set value is the accessor's BooleanVal after UndoubleQuotes.
                Dim setValue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.HasBorderVertical = setValue
                ' After a set, the result stays the data table, not the flag.
                accessor.[result] = accessor.prev.[result]
                accessor.resolved = True
            Else
                ' Read path: the vertical border flag is wrapped as a boolean result.
                Dim value = accessor.prev.result.Obj.HasBorderVertical
                accessor.[result] = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.[result]
        End Function
    End Class
End Class
