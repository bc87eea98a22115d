' Exposes the worksheet-function CoupDays call to scripts through a resolver that MEF exports as
' an IElementResolver. InitializeMetadata creates one action and declares four object-typed
' parameters on it. At execution the action requires the worksheet-function object as the previous
' result. It then parses the supplied parameters and calls CoupDays with three or four of them,
' storing the value as a double on the accessor. The remaining properties return the resolver's
' name, subject and result types, id and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class CoupDaysResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action whose subject is the worksheet-function object and whose declared result type is a
    ''' double, both passed to the base constructor.
    ''' </summary>
    Public Class action_worksheetfunction_coupdays
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Returns true only for a preceding result typed as the worksheet-function object, the
        ''' object Execute calls CoupDays on.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Has3Params wins when checked first. If the accessor has neither three nor four
        ''' parameters, no call is made, resolved stays as it was and the existing result is
        ''' returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has3Params Then

                Dim app = accessor.prev.result.Obj
                ' Every parameter is parsed before the call, so CoupDays receives parsed objects
                ' in order param1 to param3.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = app.CoupDays(Arg1, Arg2, Arg3)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then

                Dim app = accessor.prev.result.Obj
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Only here is Arg4 passed along; otherwise the branch mirrors the three-argument
                ' one.
                Dim result = app.CoupDays(Arg1, Arg2, Arg3, Arg4)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Creates the one registered action with attribute value 0 and adds four object-typed
        ' parameters, Arg1 to Arg4, in call order; Execute also handles a three-parameter call.
        Dim action_worksheetfunction_CoupDays_4 As CoupDaysResolver.action_worksheetfunction_coupdays = New CoupDaysResolver.action_worksheetfunction_coupdays(0)
        Dim param_worksheetfunction_CoupDays_4_Arg1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_CoupDays_4.Add(param_worksheetfunction_CoupDays_4_Arg1)
        Dim param_worksheetfunction_CoupDays_4_Arg2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_CoupDays_4.Add(param_worksheetfunction_CoupDays_4_Arg2)
        Dim param_worksheetfunction_CoupDays_4_Arg3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_CoupDays_4.Add(param_worksheetfunction_CoupDays_4_Arg3)
        Dim param_worksheetfunction_CoupDays_4_Arg4 As ElementResolverParameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_CoupDays_4.Add(param_worksheetfunction_CoupDays_4_Arg4)
        _actions.Add(action_worksheetfunction_CoupDays_4)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CoupDays"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id that the instance TypeId also returns, keeping both ids equal.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.coupdays"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "coupdays"
        End Get
    End Property
End Class
