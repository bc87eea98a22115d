' Exposes a "Run" resolver for Excel scripting elements. It is exported through MEF as an
' IElementResolver so a composition container can discover it. InitializeMetadata builds two
' actions: one for an Excel application subject, which takes a Macro parameter followed by thirty
' arguments, and one for an Excel range subject, which takes the thirty arguments only. The
' read-only properties give the resolver's name, its id, its icon key, the two subject type ids it
' serves and the object type id it yields. The nested application action decides whether it
' applies by checking the result type of the previous element in the accessor chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.open.office
Imports cyrevan.script.common
Imports System.Runtime.InteropServices


<Export(GetType(IElementResolver))> _
Partial Public Class RunResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list. The application action is added first and the range
    ''' action second, so any code that walks _actions in order meets them in that sequence.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()


        ' The zero value of ResolverActionAttributes is passed here. Parameters are added in the
        ' order they are declared, so Macro comes first, followed by Arg1 through Arg30, giving 31
        ' parameters in all.
        Dim act = New action_application_run(0)
        Dim p As ElementResolverParameter
        ' Every parameter, including Macro, is declared with ObjectType.Id and the same False
        ' flag, so the metadata does not distinguish the macro from the arguments by type.
        p = New ElementResolverParameter("Macro", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        act.Add(p)
        p = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        act.Add(p)
        ' The action is only added to _actions after all 31 parameters are attached, so it is
        ' never listed while partly built.
        _actions.Add(act)

        ' The range variant repeats the argument list without a Macro parameter, so it carries
        ' exactly 30 parameters, Arg1 to Arg30.
        Dim ax = New action_range_run(0)
        Dim px As ElementResolverParameter
        px = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        ax.Add(px)
        px = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        ax.Add(px)
        ' Added second, after the application action.
        _actions.Add(ax)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Run"
        End Get
    End Property

    ''' <summary>
    ''' Joins the two subject type ids with a comma. Each id matches the subject of one of the two
    ''' actions built in InitializeMetadata, application first and range second.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id + "," + ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions declare ObjectType.Id as their result, which matches the single result
            ' type given here.
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so that other code can read the id without an instance. TypeId below returns this
    ''' same value, so the two cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.run"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "run"
        End Get
    End Property


    Partial Public Class action_application_run

        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes "application" as the action name, ExcelApplicationType.Id as the subject and
        ''' ObjectType.Id as the result to the base action, together with the caller's attributes.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub


        ''' <summary>
        ''' The choice depends only on the type of the previous element's result; the resolver,
        ''' scope and context arguments are not consulted. For example, if
        ''' accessor.prev.result.TypeId is ExcelRangeType.Id, the comparison fails and False is
        ''' returned. If it equals ExcelApplicationType.Id, True is returned.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class


End Class
