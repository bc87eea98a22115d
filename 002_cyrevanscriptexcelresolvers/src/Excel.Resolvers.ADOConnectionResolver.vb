' Resolves the ADOConnection member for script chains whose previous step produced an Excel OLE DB
' connection or a pivot cache, and returns the value as a generic object result.
' InitializeMetadata registers one action per subject type. At resolution time, each action's
' CanHandle matches on the previous result's TypeId, and its Execute reads ADOConnection from the
' wrapped object. The class is exported through MEF as an IElementResolver so a composition
' container can discover it. Execute has no set branch, so both actions only read the property.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ADOConnectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the actions in the same order as the subject types in SubjectTypeIds. Each action
    ''' is built with Nothing attributes and stored in the _actions list from the base class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _reso As IElementResolverAction

        _reso = New action_oledbconnection_adoconnection(Nothing)
        _actions.Add(_reso)
        _reso = New action_pivotcache_adoconnection(Nothing)
        _actions.Add(_reso)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ADOConnection"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the subject type ids the actions accept: the OLE DB connection id, then
    ''' the pivot cache id, with no spaces between them.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can name this resolver's type without an instance; TypeId returns the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.adoconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "adoconnection"
        End Get
    End Property

    ''' <summary>
    ''' Action for an OLE DB connection subject. The base constructor receives the action name, the
    ''' attributes, the accepted subject type id and the produced result type id.
    ''' </summary>
    Public Class action_oledbconnection_adoconnection
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the step before this one in the chain resolved to an OLE DB
            ' connection; any other type fails this check.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Reads the property from the object the previous step wrapped. The value is tagged as
            ' ObjectType whatever its actual runtime type.
            Dim result = subject.ADOConnection
            accessor.result = ObjectType.Result(result)
            ' Marks the accessor resolved so the chain treats this step as done; the wrapped value
            ' is also returned to the caller.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same read as the OLE DB action; only the subject type id passed to the base and checked in
    ''' CanHandle differs.
    ''' </summary>
    Public Class action_pivotcache_adoconnection
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim result = subject.ADOConnection
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
