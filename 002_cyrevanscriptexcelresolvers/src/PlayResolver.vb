' Resolves a Play element on an Excel sound note. The single nested action accepts the element
' only when the previous result is tagged as a sound note. It then reads Play from that object and
' wraps whatever comes back as a generic object result. There is no assignment branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PlayResolver
    Inherits AbstractExcelResolver

    Public Class action_soundnote_play
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("soundnote", attributes, ExcelSoundNoteType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                ' Any other previous type id makes CanHandle return False, so this resolver never
                ' touches non-sound-note subjects.
                Case ExcelSoundNoteType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not look at isSettingValue. It always evaluates Play on the previous
            ' result's object and wraps the outcome with ObjectType.Result, marking the element
            ' resolved.
            Dim obj As Object = accessor.prev.result.Obj.Play
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Registers the only action, with Nothing as its attributes, matching the single id in
        ' SubjectTypeIds.
        Dim soundNoteAction As New action_soundnote_play(Nothing)
        _actions.Add(soundNoteAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Play"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSoundNoteType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.play"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PlayResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "play"
        End Get
    End Property

End Class
