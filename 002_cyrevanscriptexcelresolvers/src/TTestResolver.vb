' Exposes the worksheet function TTest to the script engine through a resolver that MEF exports
' under IElementResolver. InitializeMetadata registers one action with four declared parameters.
' When the previous element in a chain resolved to the worksheet-function type, CanHandle accepts
' it, and Execute calls TTest late-bound on that previous object. The raw return value is wrapped
' as a Double result, which matches ResultTypeIds and the result type passed to the action's base
' constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class TTestResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares the parameters in the same order Execute reads them. Arg1 and Arg2 are objects and
    ''' Arg3 and Arg4 are doubles, so the declared Arg3 is what arrives as param3.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_worksheetfunction_ttest(ResolverActionAttributes.None)
        Dim p_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(p_Arg1)
        Dim p_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        a1.Add(p_Arg2)
        Dim p_Arg3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        a1.Add(p_Arg3)
        Dim p_Arg4 As New ElementResolverParameter("Arg4", DoubleType.Id, False)
        a1.Add(p_Arg4)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TTest"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so the key can be read without an instance; TypeId returns this same value for each
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ttest"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ttest"
        End Get
    End Property
    Public Class action_worksheetfunction_ttest
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' Accepts the element only when the preceding element's result carries the
        ''' worksheet-function type id, and returns False for any other type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' All four parameters are parsed and passed on every call, so param3 and param4 are read
        ''' even if the script supplied fewer arguments. Because obj is typed Object, the TTest call
        ''' is bound at run time, and a missing member or a mismatched argument count surfaces only
        ''' when the call executes.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj()
            Dim param_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim r = obj.TTest(param_Arg1, param_Arg2, param_Arg3, param_Arg4)
            ' The wrapped value is stored on the accessor and resolved is set before returning, so
            ' the accessor itself carries the result onward to the next element.
            accessor.result = DoubleType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
