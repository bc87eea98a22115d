' Registers, through a MEF export as an IElementResolver, a resolver named "Npv" that takes a
' worksheet-function subject and yields a double. InitializeMetadata builds one nested action and
' adds it to the inherited _actions list. That action has a double rate parameter followed by
' twenty-nine object-typed value parameters. The action accepts a call only when the preceding
' element's result has the worksheet-function type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.offices.excel.script.types
Imports cyrevan.script.excel.resolvers.resolverActions

<Export(GetType(IElementResolver))>
Partial Public Class NpvResolver : Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        'Npv(rate, value1, value2, ...) 
        Dim o As New action_worksheetfunction_npv(ResolverActionAttributes.None)
        With o
            ' The first slot is the rate and is typed double. The following slots are typed as
            ' object, so the value arguments are not tied to a single type.
            .Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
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
        ' The action only takes part in resolution once it is in the inherited _actions
        ' collection. Without this line, InitializeMetadata would build the action and then
        ' discard it.
        _actions.Add(o)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Npv"
        End Get
    End Property

    ''' <summary>
    ''' This must stay equal to the subject type passed to the action's constructor and tested in
    ''' CanHandle.
    ''' </summary>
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
    ''' Shared, so callers can read the identifier without an instance. TypeId below returns it,
    ''' which keeps the two values identical.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.npv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "npv"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_npv : Inherits ElementResolverAction
        ''' <summary>
        ''' Passes "worksheetfunction" as the action's name, along with the same subject and result
        ''' type ids that the resolver reports.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Decides only on the type id of the previous element's result; resolver, scope and
            ' context are not consulted. For example, a previous step yielding the
            ' worksheet-function type is accepted, while one yielding a double is rejected.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

    End Class


End Class
