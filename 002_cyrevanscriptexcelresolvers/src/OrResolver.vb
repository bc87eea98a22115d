' Registers, through a MEF export as an IElementResolver, a resolver named "Or" with type id
' "excel.or" that applies to Excel worksheet-function subjects and yields a Boolean.
' InitializeMetadata builds a single action of the nested action_worksheetfunction_or type,
' attaches thirty Id-typed parameters named Arg1 through Arg30, and appends it to the inherited
' _actions collection. The action's constructor repeats the subject and result type ids that the
' resolver's properties report. Its CanHandle accepts a call only when the element before it
' produced a worksheet-function result, so this resolver is reached by chaining from such an
' element.
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Partial Public Class OrResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's only action. The parameters are added in sequence from Arg1 to Arg30,
    ''' and every one uses ObjectType.Id and the same False flag, so they differ only by name and by
    ''' place in the list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction As New action_worksheetfunction_or(cyrevan.script.common.ResolverActionAttributes.None)
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg1", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg3", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg4", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg5", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg6", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg7", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg8", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg9", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg10", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg11", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg12", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg13", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg14", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg15", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg16", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg17", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg18", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg19", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg20", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg21", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg22", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg23", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg24", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg25", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg26", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg27", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg28", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg29", cyrevan.script.common.ObjectType.Id, False))
        action_worksheetfunction.Add(New cyrevan.script.common.ElementResolverParameter("Arg30", cyrevan.script.common.ObjectType.Id, False))
        ' The action is appended to the inherited _actions list only after all thirty parameters
        ' are attached, so it is registered with its full parameter set.
        _actions.Add(action_worksheetfunction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The display name "Or" differs from the "excel.or" id that TypeId returns; code that
            ' looks the resolver up by id must use Id rather than Name.
            Return "Or"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This is the same id that the action's constructor and CanHandle use. Changing it
            ' here without also changing those would make the resolver and its action report
            ' different subject types.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This matches the result id passed to the action's constructor, so the resolver and
            ' its action report the same Boolean result type.
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' A Shared property, so other code can refer to "excel.or" without an instance; TypeId below
    ''' returns it for instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.or"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' A key in lowercase, separate from both Name and Id.
            Return "or"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_or
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Passes "worksheetfunction" as the action name, forwards the attributes unchanged, and
        ''' supplies subject and result ids that match SubjectTypeIds and ResultTypeIds.
        ''' </summary>
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Ignores resolver, scope and context and decides only from the previous element's result
        ''' type. For example, a previous result whose TypeId equals ExcelWorksheetFunctionType.Id
        ''' gives True, and a result of any other type id gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id
        End Function
    End Class
End Class
