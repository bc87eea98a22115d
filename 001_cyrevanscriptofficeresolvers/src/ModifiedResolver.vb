' Supplies the Modified value of document library versions, the one subject type
' ModifiedDateResolver does not cover. InitializeMetadata registers a single nested action. That
' action accepts a preceding result whose type id is the document library version type. It reads
' Modified from the result's object by late binding and stores it on the accessor as an ObjectType
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ModifiedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' The only action, built with the zero value of ResolverActionAttributes.
        Dim action_documentlibraryversion_modified = New action_documentlibraryversion_modified(0)
        _actions.Add(action_documentlibraryversion_modified)

    End Sub

    Overrides ReadOnly Property Name As String
        Get
            Return ("Modified")
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single id with no comma, matching the single registered action.
            Return OfficeDocumentLibraryVersionType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ReturN ("office.modified")
        End Get
    End Property

    Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Overrides ReadOnly Property ImageKeys As String
        Get
            Return ("modified")
        End Get
    End Property

    Public Class action_documentlibraryversion_modified
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Any preceding result of another type returns False and is left to other resolvers.
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim target As Object = accessor.prev.result.Obj
            ' Modified is resolved at run time by name because target is typed As Object. An
            ' object without it raises MissingMemberException.
            Dim modified = target.Modified

            ' The value is wrapped as an object result to match ResultTypeIds, and resolved is set
            ' before the stored result is returned.
            accessor.result = common.ObjectType.Result(modified)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
