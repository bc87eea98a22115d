' Exposes the Excel Application.MacroOptions call to the scripting engine as a resolver that MEF
' discovers through its IElementResolver export. InitializeMetadata builds one action that
' describes ten named parameters and registers it in the inherited _actions list. At run time the
' nested action's CanHandle accepts a step only when the previous step produced an Excel
' application. Execute then forwards however many arguments the script supplied, from none to ten,
' to a late-bound MacroOptions call on that application object. It hands the application object on
' as the step's result, so the chain stays on the application.
#Region "Imports directives"
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports cyrevan.script.excel.symbols
Imports cyrevan.script.types.symbols
Imports System.ComponentModel.Composition

#End Region


'''----------------------------------------------------------------------------------------------------------------------------------------
'''	<summary>Implements the Macro Options Resolver.</summary>
'''----------------------------------------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class MacroOptionsResolver : Inherits AbstractExcelResolver

#Region "New instance"

    ''' <summary>
    ''' Builds the single action this resolver offers. The parameters are added in the same
    ''' left-to-right order in which Execute passes them to MacroOptions (Macro first, HelpFile
    ''' tenth), so a change to one list has to be matched in the other.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()

        ' The same ResolverActionAttributes value is passed to the action's constructor, which
        ' hands it on to the base ElementResolverAction together with the subject and result type
        ' ids.
        Dim _action As New action_application_macrooptions(ResolverActionAttributes.Local)

        ' All ten parameter descriptors share the same ObjectType.Id and the same False flag; only
        ' the name differs from one to the next.
        Dim par16 As New ElementResolverParameter("Macro", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par16)


        Dim par17 As New ElementResolverParameter("Description", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par17)


        Dim par18 As New ElementResolverParameter("HasMenu", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par18)

        Dim par19 As New ElementResolverParameter("MenuText", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par19)

        Dim par20 As New ElementResolverParameter("HasShortcutKey", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par20)

        Dim par21 As New ElementResolverParameter("ShortcutKey", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par21)

        Dim par22 As New ElementResolverParameter("Category", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par22)

        Dim par23 As New ElementResolverParameter("StatusBar", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par23)

        Dim par24 As New ElementResolverParameter("HelpContextID", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par24)

        Dim par25 As New ElementResolverParameter("HelpFile", cyrevan.script.common.ObjectType.Id, False)
        _action.Add(par25)


        ' Registers the action in the list inherited from the base resolver. Without this step the
        ' action's CanHandle and Execute are never reachable through this resolver.
        _actions.Add(_action)

    End Sub

#End Region

#Region "Properties"

    '''----------------------------------------------------------------------
    '''	<summary>Returns the Name of the Resolver</summary>
    '''----------------------------------------------------------------------
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Display name of the resolver. It is separate from the Id string "excel.macrooptions"
            ' that TypeId reports.
            Return ("MacroOptions")
        End Get
    End Property

    '''----------------------------------------------------------------------
    '''	<summary>Returns the List of Resolver Subject Types.</summary>
    '''----------------------------------------------------------------------
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The resolver declares exactly one subject type, the Excel application, and CanHandle
            ' checks for the same type.
            Return ExcelApplicationType.Id
        End Get
    End Property

    '''----------------------------------------------------------------------
    '''	<summary>Returns the List of Resolver Result Types.</summary>
    '''----------------------------------------------------------------------
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The declared result type is EmptyType.Id, which matches the result type given to the
            ' action in its constructor.
            Return EmptyType.Id
        End Get
    End Property

    '''----------------------------------------------------------------------
    '''	<summary>Returns the Type Id for the current resolver.</summary>
    '''----------------------------------------------------------------------
    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared so the id can be read without an instance; the TypeId override below returns
            ' this same string.
            Return "excel.macrooptions"
        End Get
    End Property

    '''----------------------------------------------------------------------
    '''	<summary>Returns the TypeId for the current resolver.</summary>
    '''----------------------------------------------------------------------
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns a single key string, written in lowercase, unlike Name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("macrooptions")
        End Get
    End Property

    '''----------------------------------------------------------------------
    '''	<summary>Implements the Action: Application.MacroOptions</summary>
    '''----------------------------------------------------------------------
    Public Class action_application_macrooptions : Inherits ElementResolverAction
        ''' <summary>
        ''' Passes the member name "application" together with the subject type and result type on
        ''' to the base action.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Acceptance depends only on the type id of the previous step's result. The resolver,
        ''' scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Chooses a branch by the number of script arguments, testing Has0Params through
        ''' Has10Params in order, and the first match wins. When no branch matches (for example,
        ''' with eleven arguments), MacroOptions is not called, resolved is left untouched, and
        ''' accessor.result is returned as it already was.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                ' The target is typed as Object, so the MacroOptions call below is late-bound. The
                ' member and its argument list are resolved at run time against the actual
                ' application object.
                Dim instance_exp As Object = accessor.prev.result.Obj


                ' With no script arguments, MacroOptions is invoked with every parameter omitted.
                instance_exp.MacroOptions()

                ' Re-uses the previous step's result instead of a return value, so later member
                ' access continues on the same application object. Setting resolved tells the
                ' caller that this step was handled.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                ' Every script argument is passed through ScriptUtils.ParseAccessorParam before it
                ' is used. Arguments fill MacroOptions parameters from the left, so one argument
                ' sets only Macro.
                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' Only Macro is supplied here; all the other MacroOptions parameters are left out
                ' of the call.
                instance_exp.MacroOptions(Macro_param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With two arguments, the first becomes Macro and the second becomes Description.
                ' The remaining eight parameters are omitted from the call.
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                instance_exp.MacroOptions(Macro_param1, Description_param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Each branch repeats the parsing of the earlier branch and adds one more
                ' parameter, so parameter N is always read from accessor.paramN.
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim MenuText_param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' Four arguments map to Macro, Description, HasMenu and MenuText; the parameters
                ' from HasShortcutKey onward are not passed.
                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3, MenuText_param4)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim MenuText_param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' A script cannot skip a middle argument: to reach HasShortcutKey, the first four
                ' arguments have to be given as well.
                Dim HasShortcutKey_param5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3, MenuText_param4, HasShortcutKey_param5)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim MenuText_param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim HasShortcutKey_param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ShortcutKey_param6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                ' Six arguments reach ShortcutKey; Category, StatusBar, HelpContextID and HelpFile
                ' stay omitted.
                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3, MenuText_param4, HasShortcutKey_param5, ShortcutKey_param6)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim MenuText_param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim HasShortcutKey_param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ShortcutKey_param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Category_param7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' Seven arguments stop after Category.
                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3, MenuText_param4, HasShortcutKey_param5, ShortcutKey_param6, Category_param7)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim MenuText_param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim HasShortcutKey_param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ShortcutKey_param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Category_param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' The eighth argument maps to StatusBar, the eighth name added in
                ' InitializeMetadata.
                Dim StatusBar_param8 = ScriptUtils.ParseAccessorParam(accessor.param8)

                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3, MenuText_param4, HasShortcutKey_param5, ShortcutKey_param6, Category_param7, StatusBar_param8)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim MenuText_param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim HasShortcutKey_param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ShortcutKey_param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Category_param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim StatusBar_param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' The ninth argument maps to HelpContextID.
                Dim HelpContextID_param9 = ScriptUtils.ParseAccessorParam(accessor.param9)

                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3, MenuText_param4, HasShortcutKey_param5, ShortcutKey_param6, Category_param7, StatusBar_param8, HelpContextID_param9)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim instance_exp As Object = accessor.prev.result.Obj

                Dim Macro_param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Description_param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim HasMenu_param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim MenuText_param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim HasShortcutKey_param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ShortcutKey_param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Category_param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim StatusBar_param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim HelpContextID_param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Ten arguments is the largest count handled; HelpFile is the last parameter
                ' declared in InitializeMetadata.
                Dim HelpFile_param10 = ScriptUtils.ParseAccessorParam(accessor.param10)

                ' The full call passes all ten parsed values in declaration order.
                instance_exp.MacroOptions(Macro_param1, Description_param2, HasMenu_param3, MenuText_param4, HasShortcutKey_param5, ShortcutKey_param6, Category_param7, StatusBar_param8, HelpContextID_param9, HelpFile_param10)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' Returns the application object when a branch ran, or the unchanged accessor.result
            ' when the argument count matched no branch.
            Return accessor.result
        End Function
    End Class
#End Region

End Class
