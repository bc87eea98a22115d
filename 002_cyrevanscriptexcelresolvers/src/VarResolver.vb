' Exports, through MEF as an IElementResolver, a resolver whose subject is an Excel worksheet
' function and whose result is a double. InitializeMetadata builds one action with thirty id-typed
' parameters and stores it in the inherited action list. That action's CanHandle decides
' applicability only from the type of the previous accessor's result. The string properties supply
' the resolver's name, id, subject and result type ids, and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class VarResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The constructor fixes the action name "worksheetfunction" and its subject and result
        ' type ids. No attributes are set here.
        Dim a8 As New action_worksheetfunction_var(ResolverActionAttributes.None)
        ' Parameters are added in order, Arg1 through Arg30, so each one's list position matches
        ' the number in its name. Every one takes an ObjectType id, with False as the third
        ' argument.
        a8.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
        a8.Add(New ElementResolverParameter("Arg30", ObjectType.Id, False))
        ' Adding to the inherited _actions list is what attaches the action to the resolver.
        ' Without this line, the parameters built above would be dropped.
        Me._actions.Add(a8)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Var"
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
    ''' This property is Shared, so callers can read the id without an instance. TypeId returns this
    ''' same value, so the two always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.var"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "var"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_var
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The type ids passed here equal the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Resolver, scope and context are ignored. Only the previous accessor's result type
            ' decides the answer. A prior result whose TypeId equals ExcelWorksheetFunctionType.Id
            ' gives True, and anything else falls through to False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class

End Class
