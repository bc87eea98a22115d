''' <summary>
''' Exposes the worksheet function's CoupNcd call to the script engine as a resolver that MEF
''' discovers through its IElementResolver export. InitializeMetadata registers one action with four
''' declared arguments. At run time, CanHandle checks whether the preceding element produced an
''' Excel worksheet-function value. If it did, Execute parses the accessor's parameters, calls
''' CoupNcd on that value and stores the double result back on the accessor.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class CoupNcdResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the only action this resolver offers. The four parameters are declared in call order,
    ''' Arg1 to Arg4, all of object type, and the action takes effect only once it is added to the
    ''' inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'Excel WorksheetFunction
        Dim action As New action_worksheetfunction_coupncd(0)
        Dim p As New common.ElementResolverParameter("Arg1", common.ObjectType.Id, False)
        action.Add(p)
        Dim p7 As New common.ElementResolverParameter("Arg2", common.ObjectType.Id, False)
        action.Add(p7)
        Dim p8 As New common.ElementResolverParameter("Arg3", common.ObjectType.Id, False)
        action.Add(p8)
        Dim p9 As New common.ElementResolverParameter("Arg4", common.ObjectType.Id, False)
        action.Add(p9)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CoupNcd"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the key can be read without an instance, and TypeId returns this same value, so
    ''' both lookups give one string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.coupncd"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CoupNcdResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "coupncd"
        End Get
    End Property

    Public Class action_worksheetfunction_coupncd
        Inherits common.ElementResolverAction
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result type ids match SubjectTypeIds and ResultTypeIds on the outer
            ' class, so the action and its resolver advertise the same types.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only the type id of the previous element's result is checked; the number of
            ' arguments is left to Execute.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' The three-argument case is tested before the four-argument one. When the accessor
            ' has neither, no branch runs, resolved stays as it was and the accessor's existing
            ' result is returned unchanged.
            If (accessor.Has3Params()) Then
                Dim vobj = accessor.prev.result.Obj
                Dim CoupNcd_method_params1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim CoupNcd_method_params2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim CoupNcd_method_params3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result_value = vobj.CoupNcd(CoupNcd_method_params1, CoupNcd_method_params2, CoupNcd_method_params3)
                ' Every argument has already passed through ScriptUtils.ParseAccessorParam. The
                ' raw return value is wrapped as a DoubleType result, and later elements read it
                ' through accessor.result.
                accessor.result = common.DoubleType.Result(result_value)
                accessor.resolved = True
            ElseIf (accessor.Has4Params()) Then
                Dim vobj = accessor.prev.result.Obj
                Dim CoupNcd_method_params1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim CoupNcd_method_params2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim CoupNcd_method_params3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim CoupNcd_method_params4 = common.ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Same steps as the three-argument branch, with the fourth parsed argument passed
                ' as well.
                Dim result_value = vobj.CoupNcd(CoupNcd_method_params1, CoupNcd_method_params2, CoupNcd_method_params3, CoupNcd_method_params4)
                accessor.result = common.DoubleType.Result(result_value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
