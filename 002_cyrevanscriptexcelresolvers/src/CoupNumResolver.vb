''' <summary>
''' Lets a script call CoupNum on an Excel worksheet-function value and get a double back. The class
''' is picked up through its MEF export, and InitializeMetadata registers one action that describes
''' four object arguments. The engine then uses that action: CanHandle accepts the element when the
''' previous result is a worksheet-function object, and Execute runs the call with three or four
''' parsed arguments and writes the wrapped result onto the accessor.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class CoupNumResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers a single action whose parameters Arg1 through Arg4 are all of object type and are
    ''' added in the order they are later passed to CoupNum.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'Excel WorksheetFunction
        Dim action As New action_worksheetfunction_coupnum(0)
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
            Return "CoupNum"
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
    ''' Key under which the resolver is identified; TypeId returns it too, so the instance and
    ''' shared values cannot differ.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.coupnum"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CoupNumResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "coupnum"
        End Get
    End Property

    Public Class action_worksheetfunction_coupnum
        Inherits common.ElementResolverAction
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Hands the base class the "worksheetfunction" label plus the same subject and result
            ' type ids that the outer resolver reports.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The decision rests on the previous result's type id alone; an accessor with the
            ' wrong argument count still passes here.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Has3Params is checked first and Has4Params second. With any other count, nothing is
            ' parsed or called, and whatever result the accessor already carried is returned.
            If (accessor.Has3Params()) Then
                Dim vobj = accessor.prev.result.Obj
                Dim CoupNum_method_params1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim CoupNum_method_params2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim CoupNum_method_params3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result_value = vobj.CoupNum(CoupNum_method_params1, CoupNum_method_params2, CoupNum_method_params3)
                ' The value from CoupNum becomes a DoubleType result, and resolved is set to True
                ' so the accessor is recorded as handled.
                accessor.result = common.DoubleType.Result(result_value)
                accessor.resolved = True
            ElseIf (accessor.Has4Params()) Then
                Dim vobj = accessor.prev.result.Obj
                Dim CoupNum_method_params1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim CoupNum_method_params2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim CoupNum_method_params3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim CoupNum_method_params4 = common.ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Identical to the three-argument path except that param4 is also parsed and
                ' passed.
                Dim result_value = vobj.CoupNum(CoupNum_method_params1, CoupNum_method_params2, CoupNum_method_params3, CoupNum_method_params4)
                accessor.result = common.DoubleType.Result(result_value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
