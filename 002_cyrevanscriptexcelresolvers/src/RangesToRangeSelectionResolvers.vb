' Four MEF-exported resolvers map a script element name onto one member of an Excel object: Ranges
' on a workbook connection, Rank on a Top10 object or the worksheet function, Rate on the
' worksheet function, and RangeSelection on a window. Each resolver fills its inherited _actions
' list in InitializeMetadata with nested actions. For each action, CanHandle tests only the type
' id of the previous accessor's result. Execute then reads that result's Obj, calls the member,
' wraps the value with the matching type's Result helper, and writes it back to the shared
' accessor, marking it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class to a composition container under the
''' IElementResolver contract; every resolver in this file is exported the same way.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RangesResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Subject and result type ids go to the base constructor in this order, and they match the
    ''' resolver's SubjectTypeIds and ResultTypeIds below.
    ''' </summary>
    Public Class action_workbookconnection_ranges
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, ExcelRangesType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Eligibility depends only on the previous step's result type; scope, context and any
            ' accessor parameters are ignored.
            If accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Relies on CanHandle having matched, so Obj is taken to be a workbook connection; nothing
        ''' here checks for a null Obj or a failing Ranges call.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim xl = accessor.prev.result.Obj
            Dim res = xl.Ranges
            ' The raw Ranges value is wrapped as an ExcelRangesType result so the next step in the
            ' chain can match on its type id.
            accessor.result = ExcelRangesType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()

        ' The only action registered here, and it declares no parameters, so Ranges is reached
        ' with plain member access.
        Dim action = New action_workbookconnection_ranges(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Ranges"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject id; RankResolver below shows the comma-separated form used when
            ' several are accepted.
            Return ExcelWorkbookConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Overloads Shared hides any inherited Id, so RangesResolver.Id can be read without an
    ''' instance; TypeId returns this same string.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.ranges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ranges"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))>
Public Class RankResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Serves both reading and assigning Rank on a Top10 object; isSettingValue on the accessor
    ''' chooses the branch.
    ''' </summary>
    Public Class action_top10_rank
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned integer goes through CStr, so an IntegerVal of 5 becomes "5". That
                ' string has quotes stripped and is then assigned to Rank as a string, not as an
                ' integer.
                Dim newval As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim xl = accessor.prev.result.Obj
                xl.Rank = newval
                ' After an assignment the accessor's result is the Top10 object itself, not the
                ' new rank, so a following step in the chain still acts on that object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xl = accessor.prev.result.Obj
                Dim res = xl.Rank
                ' On a read, the value of Rank is wrapped as an IntegerType result, which matches
                ' the IntegerType id declared in the constructor.
                accessor.result = IntegerType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheetfunction_rank
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches are tried in order, and the first count that matches supplies the
            ' arguments. Each parameter is converted by ParseAccessorParam before the call.
            If accessor.Has2Params Then
                Dim xl = accessor.prev.result.Obj
                Dim v_arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v_arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = xl.Rank(v_arg1, v_arg2)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim xl = accessor.prev.result.Obj
                Dim v_arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v_arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v_arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The three-argument form passes Arg3 through as well; Arg3 is declared with
                ' ObjectType, so it is not limited to a number.
                Dim res = xl.Rank(v_arg1, v_arg2, v_arg3)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            End If
            ' If neither 2 nor 3 parameters are reported, nothing is called and resolved is left
            ' untouched, so whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' The Top10 action is registered without parameters because it only reads or assigns a
        ' property.
        Dim action = New action_top10_rank(ResolverActionAttributes.None)
        _actions.Add(action)

        Dim action_worksheetfunction As New action_worksheetfunction_rank(ResolverActionAttributes.None)
        ' The parameter order here (Arg1 Double, Arg2 Range, Arg3 Object) lines up with param1,
        ' param2 and param3 as Execute reads them.
        Dim param_arg1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction.Add(param_arg1)
        Dim param_arg2 As New ElementResolverParameter("Arg2", ExcelRangeType.Id, False)
        action_worksheetfunction.Add(param_arg2)
        Dim param_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction.Add(param_arg3)
        _actions.Add(action_worksheetfunction)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Rank"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Two subject ids are joined with a comma, one for each action registered in
            ' InitializeMetadata; ResultTypeIds follows the same order, Integer then Double.
            Return ExcelTop10Type.Id + "," + ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id + "," + DoubleType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.rank"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rank"
        End Get
    End Property
End Class


<Export(GetType(IElementResolver))>
Public Class RateResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Rate takes three required numeric arguments and up to three more, so Execute has one branch
    ''' for each count from 3 to 6.
    ''' </summary>
    Public Class action_worksheetfunction_rate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, a call with 4 parameters fails Has3Params, matches Has4Params, and
            ' calls Rate with param1 through param4. Each result is wrapped as DoubleType.
            If accessor.Has3Params Then
                Dim xl = accessor.prev.result.Obj
                Dim v_arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v_arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v_arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim res = xl.Rate(v_arg1, v_arg2, v_arg3)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim xl = accessor.prev.result.Obj
                Dim v_arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v_arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v_arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v_arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim res = xl.Rate(v_arg1, v_arg2, v_arg3, v_arg4)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim xl = accessor.prev.result.Obj
                Dim v_arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v_arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v_arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v_arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v_arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim res = xl.Rate(v_arg1, v_arg2, v_arg3, v_arg4, v_arg5)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim xl = accessor.prev.result.Obj
                Dim v_arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v_arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v_arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v_arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v_arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v_arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim res = xl.Rate(v_arg1, v_arg2, v_arg3, v_arg4, v_arg5, v_arg6)
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            End If
            ' Fewer than 3 or more than 6 parameters match no branch, so no call is made and the
            ' accessor keeps its earlier result and resolved state.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Six parameters are declared in the order Execute reads param1 to param6. The first three
        ' are typed Double, and the last three are typed Object so they can be passed through
        ' unchanged.
        Dim action_worksheetfunction As New action_worksheetfunction_rate(ResolverActionAttributes.None)
        Dim param_arg1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction.Add(param_arg1)
        Dim param_arg2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction.Add(param_arg2)
        Dim param_arg3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction.Add(param_arg3)
        Dim param_arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction.Add(param_arg4)
        Dim param_arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction.Add(param_arg5)
        Dim param_arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction.Add(param_arg6)
        _actions.Add(action_worksheetfunction)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Rate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Rate is reachable only from the worksheet function type, unlike Rank, which also
            ' accepts Top10.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.rate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rate"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))>
Public Class RangeSelectionResolver
    Inherits AbstractExcelCollectionResolver

    Public Class action_window_rangeselection
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The window type is the subject, and the single range type is the result:
            ' RangeSelection produces one range, not a collection.
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Object
            Dim parent = accessor.prev.result.Obj
            ' Reads RangeSelection from the window object that the previous step resolved; there
            ' is no null or failure handling, so exceptions from the call propagate.
            Dim xl = parent.RangeSelection
            ' The range is wrapped as ExcelRangeType, so later steps that expect a range can
            ' handle it through their own CanHandle checks.
            accessor.result = ExcelRangeType.Result(xl)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        ' The one action registered here takes no parameters, matching the plain property read in
        ' Execute.
        Dim action = New action_window_rangeselection(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "RangeSelection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' This string is returned both by the shared Id and by the instance TypeId.
            Return "excel.rangeselection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rangeselection"
        End Get
    End Property

End Class
