' Gives scripts read access to the ContentControl member of a custom task pane and returns it as a
' generic object result. The class is exported through MEF as an IElementResolver.
' InitializeMetadata registers one nested action. That action's CanHandle checks the previous
' step's result type, and its Execute reads the member and stores it on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ContentControlResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_customtaskpane_contentcontrol As New action_customtaskpane_contentcontrol(0)
        _actions.Add(action_customtaskpane_contentcontrol)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "ContentControl"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomTaskPaneType.Id
        End Get
    End Property


    ''' <summary>
    ''' The result is typed as the generic ObjectType, so later steps see the returned control only
    ''' through that type and not through an Office-specific one.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.contentcontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "contentcontrol"
        End Get
    End Property

    Public Class action_customtaskpane_contentcontrol
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepted only when the previous step produced a custom task pane; other result types
            ' return False.
            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' There is only a read path: the pane's ContentControl is fetched and wrapped with
            ' ObjectType.Result. That value then replaces the previous result in the accessor,
            ' which is marked resolved.
            Dim subj = accessor.prev.result.Obj
            Dim res = subj.ContentControl
            accessor.result = ObjectType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
