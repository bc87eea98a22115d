' Reads Record from an Excel sound note and returns whatever it yields as a generic object result.
' A single action is registered in InitializeMetadata. Its CanHandle gates on the sound note type
' id, and Execute reads the member, wraps it with ObjectType.Result and marks the element
' resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' 录制
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RecordResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attributes value 0 is passed as it is, the same value used for every action
        ' registered in these resolvers.
        Dim action_soundnote_record As action_soundnote_record = New action_soundnote_record(0)
        Me._actions.Add(action_soundnote_record)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Record"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelSoundNoteType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.record"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "record"
        End Get
    End Property

    Public Class action_soundnote_record
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("soundnote", attributes, cyrevan.script.excel.ExcelSoundNoteType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for the exact sound note type id; an application or pivot cache
            ' result, for example, is refused.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelSoundNoteType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No setter branch exists: isSettingValue is not checked and Record is read on every
            ' call.
            Dim o = accessor.prev.result.Obj
            Dim v = o.Record
            ' The wrapped value replaces the sound note as the result, so a following element
            ' works on what Record returned.
            accessor.result = ObjectType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
