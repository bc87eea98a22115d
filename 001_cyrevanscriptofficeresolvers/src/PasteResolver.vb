' Pastes into an Office TextRange2 taken from the previous script element and passes on the range
' that Paste returns. The exported resolver registers one action. Its CanHandle accepts the
' element only when the prior result carries the TextRange2 type id. Its Execute makes the
' late-bound Paste call and wraps the returned object so the next element works on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PasteResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_textrange2_paste As New action_textrange2_paste( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_textrange2_paste)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Paste"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Input and output are both TextRange2, which lets a paste be followed directly by
            ' further range members in the same script chain.
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.paste"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "paste"
        End Get
    End Property

    Public Class action_textrange2_paste
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Whether the action applies rests solely on the previous result's type id.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj
            ' The call binds at run time on an Object; ret is whatever the Office object returns,
            ' not necessarily the range it was called on.
            Dim ret = sm.Paste()

            ' The returned range, wrapped as TextRange2, becomes this element's result, and
            ' resolved is set so the element counts as handled.
            accessor.result = OfficeTextRange2Type.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
