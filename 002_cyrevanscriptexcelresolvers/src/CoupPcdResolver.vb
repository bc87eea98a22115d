''' <summary>
''' Wraps the worksheet function's CoupPcd call as a resolver that returns a double for a script
''' element whose previous value is an Excel worksheet-function object. MEF finds it through the
''' IElementResolver export, and InitializeMetadata adds one action that lists four object-typed
''' arguments. CanHandle gates on the previous result's type, and Execute parses three or four
''' accessor parameters, invokes CoupPcd and records the wrapped result and the resolved flag on the
''' accessor.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class CoupPcdResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action is created with attributes 0 and given Arg1 to Arg4 as object-typed parameters.
    ''' It is appended to _actions only after all four are added.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'Excel WorksheetFunction
        Dim action As New action_worksheetfunction_couppcd(0)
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
            Return "CoupPcd"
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
    ''' Shared identifier for this resolver, also returned by TypeId so both paths use the same key.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.couppcd"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CoupPcdResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "couppcd"
        End Get
    End Property

    Public Class action_worksheetfunction_couppcd
        Inherits common.ElementResolverAction
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The type ids passed here mirror the outer class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' True only when the element before this one produced an Excel worksheet-function
            ' value; arguments are not inspected.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Three parameters are checked before four. If the accessor has neither count, the
            ' method falls through, sets nothing and returns the result the accessor already held.
            If (accessor.Has3Params()) Then
                Dim vobj = accessor.prev.result.Obj
                Dim CoupPcd_method_params1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim CoupPcd_method_params2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim CoupPcd_method_params3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result_value = vobj.CoupPcd(CoupPcd_method_params1, CoupPcd_method_params2, CoupPcd_method_params3)
                ' CoupPcd's return is wrapped by DoubleType.Result, and marking resolved tells the
                ' caller the element has been handled.
                accessor.result = common.DoubleType.Result(result_value)
                accessor.resolved = True
            ElseIf (accessor.Has4Params()) Then
                Dim vobj = accessor.prev.result.Obj
                Dim CoupPcd_method_params1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim CoupPcd_method_params2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim CoupPcd_method_params3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim CoupPcd_method_params4 = common.ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four-argument form: the same flow as above, with param4 parsed and included in
                ' the call.
                Dim result_value = vobj.CoupPcd(CoupPcd_method_params1, CoupPcd_method_params2, CoupPcd_method_params3, CoupPcd_method_params4)
                accessor.result = common.DoubleType.Result(result_value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
