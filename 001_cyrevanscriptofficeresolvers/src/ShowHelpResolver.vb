' Lets a script invoke ShowHelp on an Office IAssistance object with two arguments.
' InitializeMetadata describes the action's signature as two unnamed, object-typed parameters. At
' run time CanHandle checks that the preceding element yielded an IAssistance object. Execute then
' parses the two accessor arguments, calls ShowHelp late-bound and leaves an empty result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class ShowHelpResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_iassistance_showhelp As New action_iassistance_showhelp(0)
        ' Both parameters have empty names and the generic object type id, so the metadata puts no
        ' type on what the script passes; the order of the Add calls fixes their positions.
        Dim param0_action_iassistance_showhelp As New ElementResolverParameter("", cyrevan.script.common.ObjectType.Id, False)
        action_iassistance_showhelp.Add(param0_action_iassistance_showhelp)

        Dim param1_action_iassistance_showhelp As New ElementResolverParameter("", cyrevan.script.common.ObjectType.Id, False)
        action_iassistance_showhelp.Add(param1_action_iassistance_showhelp)

        _actions.Add(action_iassistance_showhelp)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowHelp"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeIAssistanceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.showhelp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowHelpResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showhelp"
        End Get
    End Property

    Public Class action_iassistance_showhelp
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iassistance", attributes, OfficeIAssistanceType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            Select Case accessor.prev.result.TypeId
                Case OfficeIAssistanceType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim baseObj As Object = accessor.prev.result.Obj
            ' Both param1 and param2 are converted through ScriptUtils.ParseAccessorParam before
            ' the call. Execute always passes both and does not check how many arguments the
            ' script supplied.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            baseObj.ShowHelp(p1, p2)
            ' The result is the empty type, and whatever ShowHelp returns is not captured.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
