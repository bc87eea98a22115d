Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ExecuteMsoResolver
    Inherits AbstractOfficeResolver

    Public Class action_commandbars_executemso
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object, _idMso As Object
            obj = accessor.prev.result.Obj
            ' ScriptUtils.ParseAccessorParam turns the first argument into the value handed to
            ' ExecuteMso; its result is kept as Object.
            _idMso = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The call happens before result and resolved are set, so if it throws, this method
            ' leaves the accessor unresolved.
            obj.ExecuteMso(_idMso)
            ' An empty result is stored because the call produces nothing the script can use.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, EmptyType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_commandbars_executemso
        action = New action_commandbars_executemso(0)
        ' The parameter is typed as a string; Execute reads it back positionally as param1.
        Dim param1 As IElementResolverParameter = New ElementResolverParameter("idMso", StringType.Id, False)
        action.Add(param1)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExecuteMso"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Matches the EmptyType id given to the action's constructor.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.executemso"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return _imageKeys
        End Get
    End Property
    Private Const _imageKeys As String = "executemso"

End Class
