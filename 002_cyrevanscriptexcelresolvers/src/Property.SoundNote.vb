' Exposes a range's SoundNote member as a read-only script element. The exported resolver
' registers a single action whose CanHandle accepts only a previous result typed
' ExcelRangeType.Id. Its Execute fetches SoundNote from the wrapped object through late binding
' and wraps it as an ExcelSoundNoteType result, so later steps in the chain can work on that
' object.
Imports System
Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SoundNoteResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a_range_soundnote As New action_range_soundnote(ResolverActionAttributes.None)
        Me._actions.Add(a_range_soundnote)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SoundNote"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelSoundNoteType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.soundnote"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "soundnote"
        End Get
    End Property

    Public Class action_range_soundnote
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelSoundNoteType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type Id of the prior chain result is checked; the other arguments play no
            ' part.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no isSettingValue branch here, so every call reads the member; this action
        ''' handles no assignment.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.SoundNote
            ' The late-bound value goes to ExcelSoundNoteType.Result without any conversion,
            ' unlike the string-typed resolvers that apply CStr first.
            accessor.result = ExcelSoundNoteType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
