' Exposes the worksheet-function CoupDayBs call to scripts through a resolver that is exported
' through MEF as an IElementResolver. InitializeMetadata registers a single action with four
' object-typed parameters. At run time that action checks that the previous result is the
' worksheet-function object, parses each supplied parameter and calls CoupDayBs with three or four
' arguments. The returned value is wrapped as a double. The resolver's properties supply its name,
' subject type, result type, id and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class CoupDayBsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action bound to a worksheet-function subject; the constructor hands the base the action
    ''' name, its attributes, the subject type and the double result type.
    ''' </summary>
    Public Class action_worksheetfunction_coupdaybs
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a preceding result typed as the worksheet-function object, because Execute
        ''' calls CoupDayBs on that object.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The three-parameter form is tested first. If neither three nor four parameters are
        ''' present, nothing is called, resolved is left unchanged and the accessor's existing
        ''' result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has3Params Then

                Dim app = accessor.prev.result.Obj
                ' Each raw parameter is parsed into an object before the call, so CoupDayBs
                ' receives parsed script values rather than the accessor's raw parameters.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = app.CoupDayBs(Arg1, Arg2, Arg3)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then

                Dim app = accessor.prev.result.Obj
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Only this branch passes the fourth argument; a three-parameter call stops at
                ' Arg3.
                Dim result = app.CoupDayBs(Arg1, Arg2, Arg3, Arg4)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Registers one action, created with attribute value 0, with four parameters declared in
        ' order Arg1 to Arg4. All four are object-typed and share the same False flag, while
        ' Execute also handles a three-parameter call.
        Dim action_worksheetfunction_CoupDayBs_4 As CoupDayBsResolver.action_worksheetfunction_coupdaybs = New CoupDayBsResolver.action_worksheetfunction_coupdaybs(0)
        Dim param_worksheetfunction_CoupDayBs_4_Arg1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_CoupDayBs_4.Add(param_worksheetfunction_CoupDayBs_4_Arg1)
        Dim param_worksheetfunction_CoupDayBs_4_Arg2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_CoupDayBs_4.Add(param_worksheetfunction_CoupDayBs_4_Arg2)
        Dim param_worksheetfunction_CoupDayBs_4_Arg3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_CoupDayBs_4.Add(param_worksheetfunction_CoupDayBs_4_Arg3)
        Dim param_worksheetfunction_CoupDayBs_4_Arg4 As ElementResolverParameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_CoupDayBs_4.Add(param_worksheetfunction_CoupDayBs_4_Arg4)
        _actions.Add(action_worksheetfunction_CoupDayBs_4)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CoupDayBs"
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
    ''' Shared id that TypeId also returns, so the type-level and instance-level ids match.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.coupdaybs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "coupdaybs"
        End Get
    End Property
End Class
