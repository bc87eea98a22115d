' Registers, through a MEF export, a resolver named "Subtotal" that accepts either an Excel range
' or a worksheet-function object as its subject. InitializeMetadata builds one action for each
' subject kind, declares each action's parameters, and appends both to the inherited _actions
' collection. The range action reads the object from the previous accessor's result and calls
' Subtotal on it late-bound, with as many arguments as the script supplied. It then writes the
' wrapped return value back onto the same accessor. The worksheet-function action decides whether
' it applies by checking the previous result's type.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Partial Public Class SubtotalResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds both actions' parameter lists; the order of each Add call fixes the position of that
    ''' parameter, so GroupBy, Function, TotalList, Replace, PageBreaks and SummaryBelowData line up
    ''' with param1 to param6 as read by the range action's Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'range expression
        Dim ar As New action_range_subtotal(cyrevan.script.common.ResolverActionAttributes.Default)
        Dim apGroupBy As New ElementResolverParameter("GroupBy", IntegerType.Id, False)
        ar.Add(apGroupBy)
        Dim apTotalType As New ElementResolverParameter("Function", ExcelXlConsolidationFunctionType.Id, False)
        ar.Add(apTotalType)
        Dim apTotalList As New ElementResolverParameter("TotalList", ObjectType.Id, False)
        ar.Add(apTotalList)
        Dim apReplace As New ElementResolverParameter("Replace", ObjectType.Id, False)
        ar.Add(apReplace)
        Dim apPageBreaks As New ElementResolverParameter("PageBreaks", ObjectType.Id, False)
        ar.Add(apPageBreaks)
        Dim apSummaryBelowData As New ElementResolverParameter("SummaryBelowData", ExcelXlSummaryRowType.Id, False)
        ar.Add(apSummaryBelowData)
        ' The range action is appended first and the worksheet-function action second, the same
        ' order as the type ids in SubjectTypeIds and ResultTypeIds.
        _actions.Add(ar)

        'worksheetFunctions.Subtotal
        Dim fs As New action_worksheetfunction_subtotal(cyrevan.script.common.ResolverActionAttributes.Default)
        'args
        Dim ap1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        ' Only the first two arguments are typed, Arg1 as Double and Arg2 as an Excel range; Arg3
        ' through Arg30 are declared as Object.
        fs.Add(ap1)
        Dim ap2 As New ElementResolverParameter("Arg2", ExcelRangeType.Id, False)
        fs.Add(ap2)
        Dim ap3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        fs.Add(ap3)
        Dim ap4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        fs.Add(ap4)
        Dim ap5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        fs.Add(ap5)
        Dim ap6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        fs.Add(ap6)
        Dim ap7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        fs.Add(ap7)
        Dim ap8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        fs.Add(ap8)
        Dim ap9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        fs.Add(ap9)

        Dim ap10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        fs.Add(ap10)
        Dim ap11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        fs.Add(ap11)
        Dim ap12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        fs.Add(ap12)
        Dim ap13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        fs.Add(ap13)
        Dim ap14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        fs.Add(ap14)
        Dim ap15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        fs.Add(ap15)
        Dim ap16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        fs.Add(ap16)
        Dim ap17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        fs.Add(ap17)
        Dim ap18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        fs.Add(ap18)
        Dim ap19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        fs.Add(ap19)
        Dim ap20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        fs.Add(ap20)

        Dim ap21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        fs.Add(ap21)
        Dim ap22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        fs.Add(ap22)
        Dim ap23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        fs.Add(ap23)
        Dim ap24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        fs.Add(ap24)
        Dim ap25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        fs.Add(ap25)
        Dim ap26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        fs.Add(ap26)
        Dim ap27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        fs.Add(ap27)
        Dim ap28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        fs.Add(ap28)
        Dim ap29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        fs.Add(ap29)
        '30
        Dim ap30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        fs.Add(ap30)
        ' The worksheet-function action ends up with thirty parameters, Arg1 through Arg30.
        _actions.Add(fs)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Subtotal"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-separated list covering the subject type of each action.
            Return ExcelRangeType.Id & "," & ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Object is the result type of the range action and Double of the worksheet-function
            ' action, the same ids passed to each action's base constructor.
            Return ObjectType.Id & "," & DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id "excel.subtotal" can be read without an instance; TypeId returns the same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subtotal"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subtotal"
        End Get
    End Property

    Public Class action_range_subtotal
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The action is named "range", takes an Excel range subject and yields an Object
            ' result.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The only test is the type of the previous accessor's result; the number of
            ' parameters is not checked here.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' The branches are tried in the order 3, 4, 5, 6, and the first Has...Params property
            ' that is true picks the call. If none is true, Subtotal is not called, resolved is
            ' not set, and the method returns whatever accessor.result already held.
            If accessor.Has3Params Then
                ' Declared As Object, so Subtotal is bound at run time against the actual range
                ' object, which requires Option Strict Off.
                Dim range As Object = accessor.prev.result.Obj
                ' Each accessor parameter goes through ScriptUtils.ParseAccessorParam before it is
                ' passed on, keeping the same position it had in the script.
                Dim groupBy = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim function_ = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim totallist = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Follows the Excel Range.Subtotal argument order (GroupBy, Function, TotalList).
                ' Arguments that are left out take Excel's defaults.
                Dim res = range.Subtotal(groupBy, function_, totallist)
                ' The raw return value is wrapped as an Object result. Setting resolved marks this
                ' accessor as done for the caller.
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim range As Object = accessor.prev.result.Obj
                Dim groupBy = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim function_ = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim totallist = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim replace = common.ScriptUtils.ParseAccessorParam(accessor.param4)
                ' For example, a call with the four values 1, a consolidation function, a column
                ' array and True reaches this branch. Here Replace is passed explicitly, while
                ' PageBreaks and SummaryBelowData stay at their defaults.
                Dim res = range.Subtotal(groupBy, function_, totallist, replace)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim range As Object = accessor.prev.result.Obj
                Dim groupBy = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim function_ = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim totallist = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim replace = common.ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim pagebreaks = common.ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim res = range.Subtotal(groupBy, function_, totallist, replace, pagebreaks)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim range As Object = accessor.prev.result.Obj
                Dim groupBy = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim function_ = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim totallist = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim replace = common.ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim pagebreaks = common.ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim summarybelowdata = common.ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim res = range.Subtotal(groupBy, function_, totallist, replace, pagebreaks, summarybelowdata)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If
            ' In every branch this is the value just stored on the accessor, so callers can read
            ' it either from the return value or from accessor.result.
            Return accessor.result
        End Function
    End Class
    Partial Public Class action_worksheetfunction_subtotal
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Named "worksheetfunction", this action takes a worksheet-function subject and
            ' declares a Double result.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Applies only when the previous accessor produced a worksheet-function object, which
            ' keeps it separate from the range action's check.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class
End Class
