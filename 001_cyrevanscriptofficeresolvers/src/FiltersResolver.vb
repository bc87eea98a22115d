' Gives scripts the Filters member of two Office subjects: a file dialog and an office data source
' object. Both actions read Filters late-bound from the object held by the previous accessor step,
' but they wrap it differently. That lets a later step tell a file dialog's filter collection
' apart from a plain object. SubjectTypeIds and ResultTypeIds list the two cases as
' comma-separated ids, and each action's CanHandle accepts only the previous result whose type id
' equals its own subject id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIABuiltinTypes = cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class FiltersResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' There are two actions, one per subject type, and each one's CanHandle tests a different type
    ''' id constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_filedialog_Filters(ResolverActionAttributes.None))
        Me._actions.Add(New action_officedatasourceobject_Filters(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Filters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFileDialogType.Id & "," & OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeFileDialogFiltersType.Id & "," & UIABuiltinTypes.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.filters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "filters"
        End Get
    End Property

    Class action_filedialog_Filters
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, OfficeFileDialogFiltersType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no isSettingValue branch, so Filters is only read. The result is typed as
        ''' OfficeFileDialogFiltersType so that resolvers for that collection type can take the next
        ''' step.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim co As Object = accessor.prev.result.Obj
            Dim fi As Object = co.Filters
            accessor.result = OfficeFileDialogFiltersType.Result(fi)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Class action_officedatasourceobject_Filters
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, UIABuiltinTypes.ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Performs the same read as the file dialog action, but the value is wrapped as a generic
        ''' ObjectType result, matching the result id given to this action's constructor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim co As Object = accessor.prev.result.Obj
            Dim fi As Object = co.Filters
            accessor.result = UIABuiltinTypes.ObjectType.Result(fi)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
