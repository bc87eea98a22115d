' Lets scripts read and write the SourceURL string of a SharedWorkspace object. The class is
' exported through MEF as an IElementResolver, and InitializeMetadata registers one action. That
' action's CanHandle accepts only a preceding SharedWorkspace result. Its Execute assigns or reads
' the property on accessor.prev.result.Obj, then sets accessor.result and accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SourceURLResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_sharedworkspace_sourceurl = New action_sharedworkspace_sourceurl(Nothing)
        _actions.Add(action_sharedworkspace_sourceurl)

    End Sub

    Public Class action_sharedworkspace_sourceurl
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is keyed "sharedworkspace", with SharedWorkspace as the subject type and
            ' String as the result type.
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result with the SharedWorkspace type id is accepted.
            Select Case accessor.prev.result.TypeId
                Case OfficeSharedWorkspaceType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming StrVal is passed through ScriptUtils.UndoubleQuotes before being
                ' written to SourceURL.
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.SourceURL = arg1
                ' A set leaves the element resolved to the SharedWorkspace subject, not to the
                ' assigned string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.SourceURL
                    ' On a read, the property value is wrapped by StringType.Result.
                    accessor.result = StringType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceURL"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.sourceurl"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sourceurl"
        End Get
    End Property
End Class
