' Exposes ApplyFilter as a script element on Office data source objects. The class is exported
' through MEF as an IElementResolver. It registers one nested action in InitializeMetadata and
' publishes its name, subject type id and result type id. When a script step follows a value whose
' type id is the data source object type, the action's CanHandle accepts it. Execute then calls
' ApplyFilter on the wrapped object and yields an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Applyfilter-method Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ApplyFilterResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the only action. Its constructor receives an attributes value of 0, and no
        ' parameters are added, so the element takes no arguments.
        Dim action_officedatasourceobject_applyfilter As New action_officedatasourceobject_applyfilter((0))
        _actions.Add(action_officedatasourceobject_applyfilter)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ApplyFilter"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.applyfilter"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so instance and type-level lookups both see "office.applyfilter".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Get Image keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "applyfilter"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for officedatasourceobject
    ''' </summary>
    Public Class action_officedatasourceobject_applyfilter
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            ' Only the exact data source object type id matches; any other previous result type
            ' falls through to False.
            If prevType = OfficeOfficeDataSourceObjectType.Id Then Return True

            'This accessor ApplyFilter cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Any return value of the call is discarded. The step always produces
            ' EmptyType.Result() and marks the accessor resolved, so the step's value is empty
            ' whatever ApplyFilter does.
            obj.ApplyFilter()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
