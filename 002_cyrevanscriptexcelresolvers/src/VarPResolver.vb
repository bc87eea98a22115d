' Declares an element resolver for the Excel worksheet-function subject and exports it through MEF
' so that composition can discover it as an IElementResolver. InitializeMetadata builds one
' action, attaches thirty parameters to it and registers it in the inherited _actions list. The
' identity properties report the name "VarP", the id "excel.varp", the worksheet-function type as
' subject and the double type as result. At resolution time, the nested action's CanHandle checks
' the type of the preceding element's result to decide whether the action applies.
Imports cyrevan.script.common
Imports cyrevan.automation.common
Imports cyrevan.automation.excel

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Partial Public Class VarPResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the action's full parameter list before registering it, so the action is complete by
    ''' the time it appears in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' None requests no extra attributes for the action.
        Dim _action1 = New action_worksheetfunction_varp(ResolverActionAttributes.None)

        ' Thirty parameters, Arg1 through Arg30, are added in ascending order. Each is typed as
        ' ObjectType.Id and gets False as its third constructor argument. A new parameter should
        ' keep the same consecutive naming and order.
        Dim _arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        _action1.Add(_arg1)
        Dim _arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        _action1.Add(_arg2)
        Dim _arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        _action1.Add(_arg3)
        Dim _arg4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        _action1.Add(_arg4)
        Dim _arg5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        _action1.Add(_arg5)
        Dim _arg6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        _action1.Add(_arg6)
        Dim _arg7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        _action1.Add(_arg7)
        Dim _arg8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        _action1.Add(_arg8)
        Dim _arg9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        _action1.Add(_arg9)
        Dim _arg10 = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        _action1.Add(_arg10)
        Dim _arg11 = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        _action1.Add(_arg11)
        Dim _arg12 = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        _action1.Add(_arg12)
        Dim _arg13 = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        _action1.Add(_arg13)
        Dim _arg14 = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        _action1.Add(_arg14)
        Dim _arg15 = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        _action1.Add(_arg15)
        Dim _arg16 = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        _action1.Add(_arg16)
        Dim _arg17 = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        _action1.Add(_arg17)
        Dim _arg18 = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        _action1.Add(_arg18)
        Dim _arg19 = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        _action1.Add(_arg19)
        Dim _arg20 = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        _action1.Add(_arg20)
        Dim _arg21 = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        _action1.Add(_arg21)
        Dim _arg22 = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        _action1.Add(_arg22)
        Dim _arg23 = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        _action1.Add(_arg23)
        Dim _arg24 = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        _action1.Add(_arg24)
        Dim _arg25 = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        _action1.Add(_arg25)
        Dim _arg26 = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        _action1.Add(_arg26)
        Dim _arg27 = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        _action1.Add(_arg27)
        Dim _arg28 = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        _action1.Add(_arg28)
        Dim _arg29 = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        _action1.Add(_arg29)
        Dim _arg30 = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        _action1.Add(_arg30)

        ' Registration happens only after all thirty parameters are attached.
        _actions.Add(_action1)
    End Sub

#Region "ElementResolver"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VarP"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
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
    ''' Shared so the id can be read without an instance. TypeId returns this same value, so the
    ''' instance and shared ids cannot diverge.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.varp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "varp"
        End Get
    End Property
#End Region

    Partial Public Class action_worksheetfunction_varp
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes "worksheetfunction" as the action name, along with the same subject and
            ' result type ids the resolver reports: a worksheet-function value in and a double
            ' out.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Only the accessor is consulted. The resolver, scope and context arguments are ignored.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Matches when the previous step in the accessor chain produced a worksheet-function
            ' value. A result whose TypeId equals ExcelWorksheetFunctionType.Id gives True, and
            ' any other type id gives False. accessor.prev and its result must be non-null, or the
            ' member access throws NullReferenceException.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

End Class
