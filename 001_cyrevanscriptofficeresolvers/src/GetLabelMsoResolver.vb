' Lets a script ask a command-bars value from the previous chain step for the label of the control
' named by an idMso string, returning the label as a string. The exported resolver registers a
' single action with one string parameter. CanHandle admits it only when the preceding result
' carries the command-bars type id. Execute calls GetLabelMso, converts the reply to a String,
' stores the wrapped result and sets resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetLabelMsoResolver
    Inherits AbstractOfficeResolver
    Public Class action_commandbars_getlabelmso
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Besides the string result id, the "commandbars" name and subject id here match those
            ' of the other command-bars actions.
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarsType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objCommandBars = accessor.prev.result.Obj
            Dim _idMso = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj = objCommandBars.GetLabelMso(_idMso)
            ' CStr makes the reply a String so that it fits the declared StringType result.
            accessor.result = StringType.Result(CStr(obj))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_commandbars_getlabelmso(ResolverActionAttributes.None)
        ' idMso is registered as the first parameter, so Execute reads it from param1.
        Dim param1 As New ElementResolverParameter("idMso", StringType.Id, False)
        action1.Add(param1)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetLabelMso"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercase "office." prefix follows the same pattern as the other resolvers' Id
            ' values.
            Return "office.getlabelmso"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getlabelmso"
        End Get
    End Property

End Class
