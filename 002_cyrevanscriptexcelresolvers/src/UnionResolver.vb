' Declares an element resolver named "Union" and exports it through MEF under the IElementResolver
' contract. It advertises the Excel application as its subject and an Excel range as its result.
' InitializeMetadata builds a single nested action and stores it in the inherited _actions
' collection. That action describes thirty parameters and accepts a call only when the previous
' step produced an Excel application.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class UnionResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Arg1 and Arg2 are typed as Excel ranges, while Arg3 through Arg30 take the generic object
    ''' type. All thirty are added in order, each with the same False flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim o As New action_application_union(ResolverActionAttributes.undefined)
        With o
            .Add(New ElementResolverParameter("Arg1", ExcelRangeType.Id, False))
            .Add(New ElementResolverParameter("Arg2", ExcelRangeType.Id, False))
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
            ' Stores the configured action in the inherited _actions collection. This is the only
            ' action this class adds.
            _actions.Add(o)
        End With

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Union"
        End Get
    End Property

    ''' <summary>
    ''' The subject and result ids here must stay in step with the ids passed to the action's base
    ''' constructor. Otherwise the resolver and its action would disagree about what they consume
    ''' and produce.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can read the id without an instance. TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.union"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "union"
        End Get
    End Property

    Partial Public Class action_application_union
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Uses "application" as the action name and passes the attributes through unchanged.
            ' The subject and result type ids match the resolver's own SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the previous accessor step's result is examined; resolver, scope and
        ''' context are ignored. For example, if that step produced an Excel range rather than the
        ''' application, this returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class
End Class
