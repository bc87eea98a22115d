''' <summary>
''' Lets a script call Covar on an Excel worksheet-function value and get a double back. The
''' resolver is found through its MEF export and registers one two-argument action in
''' InitializeMetadata. That action's CanHandle and Execute then run in turn on the accessor whose
''' previous element produced the worksheet-function object.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class CovarResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares Arg1 and Arg2, both of object type, in the same order Execute passes them.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'Excel Object - Covar
        Dim action As New action_worksheetfunction_covar(0)
        Dim p As New common.ElementResolverParameter("Arg1", common.ObjectType.Id, False)
        action.Add(p)
        Dim p7 As New common.ElementResolverParameter("Arg2", common.ObjectType.Id, False)
        action.Add(p7)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Covar"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.covar"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CovarResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "covar"
        End Get
    End Property

    Public Class action_worksheetfunction_covar
        Inherits common.ElementResolverAction
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The element is accepted on the previous result's type id alone.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Unlike the coupon resolvers, this action has no argument-count branch: param1 and
            ' param2 are parsed and passed on every call.
            Dim vobj = accessor.prev.result.Obj
            Dim Covar_method_params1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Covar_method_params2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim ret_value = vobj.Covar(Covar_method_params1, Covar_method_params2)

            ' The return value is wrapped as a DoubleType result, and resolved is set before the
            ' result is returned, so the accessor is marked done.
            accessor.result = common.DoubleType.Result(ret_value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
