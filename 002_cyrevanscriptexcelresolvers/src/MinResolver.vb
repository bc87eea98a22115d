' Registers a resolver named Min, exported through MEF as an IElementResolver, that answers min on
' two kinds of Excel subject. InitializeMetadata builds two actions and adds them to the inherited
' _actions list. One action reads or writes the Min property of a control format object. The other
' is keyed to worksheet functions and declares thirty argument slots. Each action's CanHandle
' checks the type id of the previous accessor result, so which action applies depends on what the
' preceding element resolved to.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Partial Public Class MinResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Adds the control format action before the worksheet function action, so _actions holds them
    ''' in that order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim controlFormatAction As New action_controlformat_min(ResolverActionAttributes.none)
        _actions.Add(controlFormatAction)

        ' Arg1 through Arg30 are added in order, thirty in all, and each is declared alike with
        ' ObjectType.Id and the same False flag.
        Dim worksheetFunctionAction As New action_worksheetfunction_min(ResolverActionAttributes.none)
        With worksheetFunctionAction
            .Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Arg30", ObjectType.Id, False))

        End With
        ' Added only after the With block has filled its whole parameter list.
        _actions.Add(worksheetFunctionAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Min"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined ids of the two subject types, matching the subject id each action passes to its
    ''' base constructor. If an action's subject type changes, this string must change with it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelControlFormatType.Id & "," & ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Integer matches the result id of the control format action and Double the result id of the
    ''' worksheet function action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id & "," & cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.min"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance type id and the static key are always the same
    ''' string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "min"
        End Get
    End Property

    ''' <summary>
    ''' The base constructor receives the action name, the attributes, the subject type id this
    ''' action works on and the integer result type id.
    ''' </summary>
    Public Class action_controlformat_min
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            'If we need to define what object types this action can support, do it in here.
            'Also, if an action is meant to be a shortcut for a specific type, there is a base class for that. See ElementResolverIterationAction.

            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then Return True

            ' Any other previous result type is rejected here, including the worksheet function
            ' id, which the other action's CanHandle accepts instead.
            Return False
        End Function

        ''' <summary>
        ''' Both branches reach accessor.prev.result.Obj through late binding. Min is therefore
        ''' looked up at run time, and a subject without that member fails only when the line runs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then

                ' The integer is converted to its string form before UndoubleQuotes; an IntegerVal
                ' of 5, for example, becomes "5" first, and the late-bound setter then receives a
                ' string.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj As Object = accessor.prev.result.Obj
                obj.Min = val

                ' The result stays the previous control format result rather than the written
                ' value, so an element chained after the assignment still works on the same
                ' object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Min

                ' Whatever Min returns is wrapped as an integer result, in line with the integer
                ' result id given to the base constructor.
                accessor.result = cyrevan.script.common.IntegerType.Result(val)
                accessor.resolved = True
            End If

            ' Both branches set result and resolved, so the value returned is the one stored on
            ' the accessor.
            Return accessor.result
        End Function


    End Class

    Partial Public Class action_worksheetfunction_min
        Inherits ElementResolverAction
        ''' <summary>
        ''' Follows the control format action's pattern but targets worksheet function subjects and
        ''' declares a Double result type.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            'If we need to define what object types this action can support, do it in here.
            'Also, if an action is meant to be a shortcut for a specific type, there is a base class for that. See ElementResolverIterationAction.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True

            ' Only a previous result whose type id equals the worksheet function id passes the
            ' check above.
            Return False
        End Function

    End Class


End Class
