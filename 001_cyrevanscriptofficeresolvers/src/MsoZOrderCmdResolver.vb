' Resolves the name MsoZOrderCmd, looked up on a value of OfficeType, to a result that carries
' only the type id OfficeMsoZOrderCmdType.Id and no value. InitializeMetadata registers one
' no-argument action. A lookup runs that action's CanHandle and then its Execute, which stores the
' result on the accessor. The msoBringToFront, msoSendBackward, msoSendBehindText and
' msoSendToBack resolvers take OfficeMsoZOrderCmdType.Id as their subject, so they are resolved
' against the result built here.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export as IElementResolver lets any container that imports that contract find this
''' class.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class MsoZOrderCmdResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        ' Marked none rather than constant, unlike the integer resolvers, because the result holds
        ' a type and no fixed value.
        Dim a0 As New action_noparam(ResolverActionAttributes.none)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoZOrderCmd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoZOrderCmdType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The mso constants below extend this id with a dotted suffix, for example
            ' office.msozordercmd.msobringtofront.
            Return "office.msozordercmd"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msozordercmd"
        End Get
    End Property

    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes OfficeType.Id and then OfficeMsoZOrderCmdType.Id, matching SubjectTypeIds and
            ' ResultTypeIds; keep the two places in step.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoZOrderCmdType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes CanHandle return False, so MsoZOrderCmd(1) is not handled by this
            ' action.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only TypeId is set, which marks the value's type for the next member lookup.
            Dim result As common.Result = New common.Result
            result.TypeId = OfficeMsoZOrderCmdType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
