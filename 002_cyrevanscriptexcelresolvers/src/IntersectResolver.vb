' Exported through MEF as an IElementResolver, this resolver offers "Intersect" on an Excel
' application value and yields an Excel range. The nested action carries the routing check: it
' accepts a call only when the preceding element resolves to the application type.
' InitializeMetadata builds that single action's parameter list and stores it in the inherited
' _actions collection. The read-only properties report the same application and range type ids,
' along with the resolver's id and image key.
#Region "Imports directives"
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.common
#End Region

<Export(GetType(IElementResolver))>
Partial Public Class IntersectResolver
    Inherits AbstractExcelCollectionResolver

    Partial Public Class action_application_intersect
        Inherits ElementResolverAction

        ''' <summary>
        ''' The application and range ids passed to the base are the same ones the outer class
        ''' reports as SubjectTypeIds and ResultTypeIds, so a change to one side should be matched
        ''' on the other.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the previous accessor step's result decides the answer; resolver,
        ''' scope and context are ignored, and accessor is expected to have a previous step with a
        ''' result.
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

Partial Public Class IntersectResolver

    ''' <summary>
    ''' Parameter order is the order of the Add calls: Arg1 and Arg2 are range-typed, Arg3 through
    ''' Arg30 are object-typed, and all thirty get the same False flag, for thirty positional
    ''' parameters in total.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_intersect As New action_application_intersect(ResolverActionAttributes.None)
        action_application_intersect.Add(New ElementResolverParameter("Arg1", ExcelRangeType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg2", ExcelRangeType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
        action_application_intersect.Add(New ElementResolverParameter("Arg30", ObjectType.Id, False))

        ' Adding the action to the inherited _actions list is what attaches it to this resolver;
        ' without this line the parameter list built above would be discarded.
        _actions.Add(action_application_intersect)
    End Sub

    ''' <summary>
    ''' Name, SubjectTypeIds and ResultTypeIds are single constant strings, and the two type ids
    ''' match the ones handed to the action's constructor.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Intersect"
        End Get
    End Property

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
    ''' Being Shared, Id can be read without an instance, and TypeId returns this same value so
    ''' instance and type lookups agree on "excel.intersect".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.intersect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single key string is returned, not a list.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "intersect"
        End Get
    End Property

End Class
