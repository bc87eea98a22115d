' Exposes a read-only "WorkflowID" member on workflow task objects. The single action is selected
' when the previous result's TypeId equals OfficeWorkflowTaskType.Id. Execute reads WorkflowID
' from that object, wraps it as a string result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class WorkflowIDResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolver_action = New action_workflowtask_workflowid(ResolverActionAttributes.None)
        _actions.Add(resolver_action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WorkflowID"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeWorkflowTaskType.Id
        End Get
    End Property

    ''' <summary>
    ''' StringType is the advertised result, matching the StringType.Result wrapper used in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.workflowid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "workflowid"
        End Get
    End Property

    Public Class action_workflowtask_workflowid
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", _
                        attributes, _
                        OfficeWorkflowTaskType.Id, _
                        StringType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeWorkflowTaskType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            ' Execute does not check isSettingValue. Every call reads WorkflowID from the previous
            ' step's object rather than assigning it.
            Dim obj = accessor.prev.result.Obj
            Dim retVal = obj.WorkflowID
            ' Wrapping the value as a string result lets following steps pick actions whose
            ' subject type is StringType.Id.
            accessor.result = StringType.Result(retVal)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
