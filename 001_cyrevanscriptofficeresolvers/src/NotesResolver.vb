' Exposes a Notes script member on shared workspace link objects for both reading and writing. The
' one action accepts only a preceding shared-workspace-link result. Execute then does one of two
' things. It either assigns a string passed through UndoubleQuotes to the object's Notes through
' late binding and keeps the link as the result, or it reads Notes and returns it as a string
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class NotesResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_sharedworkspacelink_notes As New action_sharedworkspacelink_notes(ResolverActionAttributes.None)
        _actions.Add(a_sharedworkspacelink_notes)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Notes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSharedWorkspaceLinkType.Id
        End Get
    End Property

    ''' <summary>
    ''' The string result id describes the read path; an assignment leaves the link result in place.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.notes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "notes"
        End Get
    End Property

    Public Class action_sharedworkspacelink_notes : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' The flag picks the direction; both paths set result and resolved before the shared
            ' return.
            If accessor.isSettingValue Then
                Dim value As String
                value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment; any exception from the object's setter propagates out of
                ' Execute.
                obj.Notes = value
                ' Returning the link result lets more link members be chained after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result_obj = obj.Notes
                accessor.result = StringType.Result(result_obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
