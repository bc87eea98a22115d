' Exposes the versioning-enabled flag of a document library versions object to the script engine,
' and MEF discovers it through the IElementResolver export. Its one nested action accepts a
' preceding result whose type id is the document library versions id. It reads IsVersioningEnabled
' from the wrapped object and returns the value wrapped as a Boolean result. InitializeMetadata
' places that action in _actions, and the metadata properties advertise the same subject and
' result ids the action uses.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class IsVersioningEnabledResolver
    Inherits AbstractOfficeResolver


    Public Shadows Class action_documentlibraryversions_isversioningenabled
        Inherits ElementResolverAction

        ''' <summary>
        ''' Attributes arrive as Nothing from InitializeMetadata. The two ids passed here are the
        ''' ones CanHandle tests against and Execute produces.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentlibraryversions", attributes, OfficeDocumentLibraryVersionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the type id of the previous step's result; resolver, scope
            ' and context are not consulted.
            Return If(accessor.prev.result.TypeId = OfficeDocumentLibraryVersionsType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is the raw object held by the preceding result, and IsVersioningEnabled is read
            ' straight from it.
            Dim documentlibraryversions = accessor.prev.result.Obj
            Dim isversioningenabled = documentlibraryversions.IsVersioningEnabled
            accessor.result = BooleanType.Result(isversioningenabled)
            ' The accessor carries the outcome back to the caller; resolved is set alongside
            ' result so the step counts as handled.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Registering the instance here is what lets the resolver offer this action.
        Dim action_documentlibraryversions_isversioningenabled = New action_documentlibraryversions_isversioningenabled(Nothing)
        Me._actions.Add(action_documentlibraryversions_isversioningenabled)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IsVersioningEnabled"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeDocumentLibraryVersionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' The instance TypeId forwards to the shared Id, so code holding only the class can
            ' use the same key.
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.isversioningenabled"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "isversioningenabled"
        End Get
    End Property

End Class
