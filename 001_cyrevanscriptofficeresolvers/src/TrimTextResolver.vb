' Exposes TrimText on an Office TextRange2 to scripts as a member whose result is another text
' range. The single exported action accepts the chain only when the previous element resolved to a
' TextRange2. It reads TrimText from that object and wraps it as an OfficeTextRange2Type result,
' so further members can be resolved on the trimmed range.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves TrimText
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TrimTextResolver

    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim act1 As New action_textrange2_trimtext(ResolverActionAttributes.None)
        _actions.Add(act1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TrimText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return (OfficeTextRange2Type.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Subject and result types are the same, which lets TrimText be chained with other
            ' TextRange2 members.
            Return (OfficeTextRange2Type.Id)
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.trimtext"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("trimtext")
        End Get
    End Property

    Public Class action_textrange2_trimtext
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a TextRange2 previous result passes; any other type leaves this action unused.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return (True)
            End If
            Return (False)
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no isSettingValue check here: every call reads TrimText and marks the
            ' accessor resolved.
            With accessor.prev.result.Obj
                Dim propval = .TrimText
                accessor.result = OfficeTextRange2Type.Result(propval)
                accessor.resolved = True
            End With
            Return (accessor.result)

        End Function

    End Class

End Class
