' Lets a script ask a command-bars value from the previous chain step whether the control named by
' an idMso string is enabled, and returns the answer as a boolean. The exported class registers
' one action in InitializeMetadata. CanHandle admits that action only when the preceding result
' has the command-bars type id. Execute calls GetEnabledMso on the preceding object, wraps the
' reply, flags the accessor as resolved and returns the wrapped value.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetEnabledMsoResolver
    Inherits AbstractOfficeResolver
    Public Class action_commandbars_getenabledmso
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same test on accessor.prev.result decides for every command-bars action, so the
            ' parameter is not checked here.
            If (accessor.prev.result.TypeId = OfficeCommandBarsType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objCommandBars = accessor.prev.result.Obj
            Dim _idMso = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj = objCommandBars.GetEnabledMso(_idMso)
            ' The raw return value goes straight into BooleanType.Result with no CStr-style
            ' conversion first.
            accessor.result = BooleanType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_commandbars_getenabledmso(ResolverActionAttributes.None)
        ' idMso is declared with the string type id and is read back in Execute as param1.
        Dim param1 As New ElementResolverParameter("idMso", StringType.Id, False)
        action1.Add(param1)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetEnabledMso"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This matches the BooleanType.Id given to the action's base constructor.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.getenabledmso"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getenabledmso"
        End Get
    End Property

End Class
