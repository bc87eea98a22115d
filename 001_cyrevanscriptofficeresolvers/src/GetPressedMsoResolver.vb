' Lets a script ask a command-bars value from the previous chain step whether the control named by
' an idMso string is pressed, returning the answer as a boolean. The exported resolver registers
' one action in InitializeMetadata. CanHandle accepts that action only for a preceding
' command-bars result. Execute calls GetPressedMso on the preceding object, wraps the reply as a
' boolean result, sets resolved and returns that result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetPressedMsoResolver
    Inherits AbstractOfficeResolver
    Public Class action_commandbars_getpressedmso
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The only test is the previous result's type id; the idMso argument is not inspected
            ' before Execute runs.
            If (accessor.prev.result.TypeId = OfficeCommandBarsType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objCommandBars = accessor.prev.result.Obj
            Dim _idMso = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj = objCommandBars.GetPressedMso(_idMso)
            ' The reply is passed unconverted to BooleanType.Result, the same way as in the
            ' enabled-state resolver.
            accessor.result = BooleanType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_commandbars_getpressedmso(ResolverActionAttributes.None)
        ' idMso is declared with the string type id and maps to param1 in Execute.
        Dim param1 As New ElementResolverParameter("idMso", StringType.Id, False)
        action1.Add(param1)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetPressedMso"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This mirrors the BooleanType.Id given to the action's base constructor.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.getpressedmso"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getpressedmso"
        End Get
    End Property

End Class
