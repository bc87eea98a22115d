' Exposes the Connect flag of a COM add-in object to scripts, reading it as a Boolean result or
' assigning it. The class is published through a MEF IElementResolver export. InitializeMetadata
' adds one nested action. That action's CanHandle and Execute both work from the previous step's
' result carried in the ElementAccessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ConnectResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_comaddin_connect As New action_comaddin_connect(0)
        _actions.Add(action_comaddin_connect)

    End Sub

    ''' <summary>
    ''' MEF creates the exported part through this public parameterless constructor.
    ''' </summary>
    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Connect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCOMAddInType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.connect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connect"
        End Get
    End Property

    Public Class action_comaddin_connect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("comaddin", attributes, OfficeCOMAddInType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a COM add-in produced by the previous step is accepted; every other result type
            ' makes this return False.
            If accessor.prev.result.TypeId = OfficeCOMAddInType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Setting writes the value to the add-in and returns the add-in itself rather than the
            ' Boolean, so a following step in the chain still sees the add-in. Reading wraps the
            ' current Connect value with BooleanType.Result. Either way the accessor is flagged
            ' resolved.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subj = accessor.prev.result.Obj
                subj.Connect = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj = accessor.prev.result.Obj
                Dim v = subj.Connect
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
