' Exposes the Excel "Max" member to the script engine as an IElementResolver, which MEF discovers
' through the Export attribute. InitializeMetadata fills _actions with two actions, one for each
' subject type listed in SubjectTypeIds. Each action's CanHandle picks itself by the type id of
' the previous element in the accessor chain. The control-format action reads or writes the Max
' property of that element's underlying object as an integer. The worksheet-function action
' declares thirty positional arguments and a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Partial Public Class MaxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the actions in a fixed order, control format first. Their result types line up with
    ''' ResultTypeIds, which lists integer before double.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '==============================================================================
        _actions.Add(New action_controlformat_max(0))

        '==============================================================================
        Dim action As New action_worksheetfunction_max(0)

        ' Declares the worksheet-function arguments in order as Arg1 through Arg30, each typed by
        ' ObjectType.Id and each built with the same False flag.
        action.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Arg30", ObjectType.Id, False))

        ' The action is added only after all thirty parameters are attached, so _actions never
        ' holds a partly built parameter list.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Max"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined list of the subject type ids this resolver accepts, one for each
            ' action.
            Return ExcelControlFormatType.Id & "," & ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id & "," & DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The same string is returned by the instance TypeId below, so a lookup by the shared
            ' Id and one by an instance's TypeId agree.
            Return "excel.max"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "max"
        End Get
    End Property


    ''' <summary>
    ''' Handles Max when it is applied to a control format element. Its result is declared as an
    ''' integer.
    ''' </summary>
    Public Class action_controlformat_max
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Dispatch depends only on the previous result's TypeId. Because the two actions test
            ' different ids, at most one of them matches a given previous element.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A set is told apart from a read by isSettingValue.
            If accessor.isSettingValue Then
                ' The integer value is passed through ScriptUtils.UndoubleQuotes before it is
                ' assigned.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                ' Obj is used late-bound, so the Max member is looked up on the runtime object.
                obj.Max = value
                ' After a set, the result is the previous element itself rather than the assigned
                ' number. This lets a chained expression keep working on the same control format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim rst = obj.Max
                ' On a read, the raw Max value is wrapped as an integer-typed result so that later
                ' steps in the chain see IntegerType.
                accessor.result = IntegerType.Result(rst)
                accessor.resolved = True
            End If
            ' Both branches mark the accessor resolved and return the same result they stored on
            ' it.
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_worksheetfunction_max
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The worksheet-function action reports a double result, unlike the integer result of
            ' the control-format action.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous element is a worksheet function object, which keeps
            ' this action apart from the control-format one.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
    End Class

End Class
