' Registers a resolver named "Choose" for the scripting engine through MEF, so a composition
' container can discover it as an IElementResolver. The resolver works on Excel worksheet function
' values and yields a general object. When the base class calls InitializeMetadata, the resolver
' builds one nested action and gives it thirty Id-typed parameters, Arg1 through Arg30. The
' read-only properties report the resolver's name, its subject and result type ids, its type id
' and its image key. The nested action accepts a step only when the previous step's result is a
' worksheet function.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))>
Partial Public Class ChooseResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates the exported part through this parameterless constructor, so keep it even though
    ''' it does nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' This override fills the inherited _actions list. It builds the action, attaches every
    ''' parameter to it, and only then registers it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Passing ResolverActionAttributes.None creates the action with no special attributes, and
        ' its subject and result types are fixed inside its own constructor.
        Dim action_worksheetfunction_choose As New action_worksheetfunction_choose(ResolverActionAttributes.None)
        ' Every parameter built here has the same shape: a name "ArgN", the ObjectType.Id type and
        ' False. Only the name changes from one parameter to the next.
        Dim action_worksheetfunction_choose_arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg1)
        Dim action_worksheetfunction_choose_arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg2)
        Dim action_worksheetfunction_choose_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg3)
        Dim action_worksheetfunction_choose_arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg4)
        Dim action_worksheetfunction_choose_arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg5)
        Dim action_worksheetfunction_choose_arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg6)
        Dim action_worksheetfunction_choose_arg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg7)
        Dim action_worksheetfunction_choose_arg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg8)
        Dim action_worksheetfunction_choose_arg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg9)
        ' The Add calls run in numeric order, so the parameter list stays in the same order as the
        ' names Arg1 to Arg30. Keep this order when adding or removing entries.
        Dim action_worksheetfunction_choose_arg10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg10)
        Dim action_worksheetfunction_choose_arg11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg11)
        Dim action_worksheetfunction_choose_arg12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg12)
        Dim action_worksheetfunction_choose_arg13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg13)
        Dim action_worksheetfunction_choose_arg14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg14)
        Dim action_worksheetfunction_choose_arg15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg15)
        Dim action_worksheetfunction_choose_arg16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg16)
        Dim action_worksheetfunction_choose_arg17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg17)
        Dim action_worksheetfunction_choose_arg18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg18)
        Dim action_worksheetfunction_choose_arg19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg19)
        Dim action_worksheetfunction_choose_arg20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg20)
        Dim action_worksheetfunction_choose_arg21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg21)
        Dim action_worksheetfunction_choose_arg22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg22)
        Dim action_worksheetfunction_choose_arg23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg23)
        Dim action_worksheetfunction_choose_arg24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg24)
        Dim action_worksheetfunction_choose_arg25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg25)
        Dim action_worksheetfunction_choose_arg26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg26)
        Dim action_worksheetfunction_choose_arg27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg27)
        Dim action_worksheetfunction_choose_arg28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg28)
        Dim action_worksheetfunction_choose_arg29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg29)
        Dim action_worksheetfunction_choose_arg30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action_worksheetfunction_choose.Add(action_worksheetfunction_choose_arg30)
        ' The action is added last, after all thirty parameters are attached, so it is registered
        ' with its full parameter set.
        _actions.Add(action_worksheetfunction_choose)
    End Sub

#Region "Resolver Info"

    ''' <summary>
    ''' The display name of the resolver. This is separate from the dotted Id used as its type key.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Choose"
        End Get
    End Property

    ''' <summary>
    ''' Limits this resolver to subjects that carry the worksheet function type id. The nested
    ''' action applies the same type at run time.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is typed as a general object, which matches the ObjectType.Id given to the action
    ''' and to each parameter.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' A shared key, so other code can refer to this resolver without creating an instance. TypeId
    ''' returns the same value, and the two stay equal because TypeId reads this property.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.choose"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChooseResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' The image key is returned as a fixed string. Whatever looks it up must contain an entry
    ''' named "choose".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "choose"
        End Get
    End Property

#End Region

    Partial Public Class action_worksheetfunction_choose
        Inherits ElementResolverAction

        ''' <summary>
        ''' Callers pass only the attributes. Everything else is fixed by this type.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' The action is named "worksheetfunction", and its subject and result type ids match
            ' the outer resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' The decision depends only on the accessor. The resolver, scope and context arguments are
        ''' not read here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This check compares the type id of the previous element's result with the worksheet
            ' function id. For example, a previous result typed ExcelWorksheetFunctionType is
            ' accepted, and any other type id returns False. The line reads accessor.prev.result
            ' directly, so a null accessor, prev or result throws a NullReferenceException instead
            ' of returning False.
            If Not (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return False
            ' Reached only when the previous result's type id matched, so True means this action
            ' applies to the step.
            Return True
        End Function
    End Class

End Class
