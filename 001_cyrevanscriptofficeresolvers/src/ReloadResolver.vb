' Lets a script call Reload on a custom XML schema object. The outer class declares a
' CustomXMLSchema subject and an empty result, and InitializeMetadata adds its one action.
' CanHandle admits the element only when the previous result carries the schema type id. Execute
' invokes Reload through late binding and records an empty, resolved result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported via MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ReloadResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        MyClass._actions.Add(New action_customxmlschema_reload(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Reload"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLSchemaType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            ' This shared Id shadows the inherited one, and TypeId returns it for instance
            ' lookups.
            Return "office.reload"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ReloadResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "reload"
        End Get
    End Property

    ' Nested Types
    Public Class action_customxmlschema_reload
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschema", attributes, OfficeCustomXMLSchemaType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Dispatch depends only on the previous result's type id; a missing prev or result
            ' would throw here.
            If (accessor.prev.result.TypeId = OfficeCustomXMLSchemaType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Late-bound on Object: a subject lacking Reload fails at run time, and the element is
            ' left unresolved.
            Call subject.Reload()

            ' An empty result is stored in place of the schema object, consistent with the
            ' declared EmptyType.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
