' Exports a script resolver named Disconnect for Excel RTD update-event values, producing an empty
' result. InitializeMetadata registers one parameterless action. CanHandle accepts it only when
' the preceding step produced an update-event value. Execute then calls Disconnect on that value's
' underlying object, records an EmptyType result and marks the accessor resolved so the step
' counts as done.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'
' Disconnect
'
<Export(GetType(IElementResolver))> _
Public Class DisconnectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_irtdupdateevent_disconnect As New action_irtdupdateevent_disconnect(0)
        _actions.Add(action_irtdupdateevent_disconnect)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Disconnect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIRTDUpdateEventType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared identifier, so instance and type-level lookups see the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.disconnect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "disconnect"
        End Get
    End Property

    Public Class action_irtdupdateevent_disconnect
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("irtdupdateevent", attributes, ExcelIRTDUpdateEventType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Execute depends on this match, since it calls Disconnect on the previous result's
            ' object without any type check.
            If accessor.prev.result.TypeId = ExcelIRTDUpdateEventType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objNative = accessor.prev.result.Obj
            objNative.Disconnect()
            ' Nothing from the call is kept, and the empty result matches the EmptyType declared
            ' in ResultTypeIds and in the action's constructor.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
