' Pastes into an Office TextRange2 with a clipboard format that the script passes as its first
' argument, and passes on the range the call returns. InitializeMetadata registers one action and
' declares its single Format parameter of clipboard-format type. Execute parses that argument from
' the accessor and hands it to a late-bound PasteSpecial call. It then wraps the return as a
' TextRange2 for the next element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PasteSpecialResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_textrange2_pastespecial As New action_textrange2_pastespecial( _
             attributes:=ResolverActionAttributes.Default _
        )
        ' Declares the Format argument that Execute later reads from param1; its type id is the
        ' Office clipboard-format type.
        action_textrange2_pastespecial.Add( _
            New ElementResolverParameter("Format", OfficeMsoClipboardFormatType.Id, False) _
        )
        _actions.Add(action_textrange2_pastespecial)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PasteSpecial"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.pastespecial"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pastespecial"
        End Get
    End Property

    Public Class action_textrange2_pastespecial
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the prior result being tagged as a TextRange2.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj

            ' Only param1 is read and the argument count is not checked, so whatever
            ' ParseAccessorParam makes of it goes straight into PasteSpecial.
            Dim p_Format As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Bound at run time on the Object, with the parsed Format value as its only argument.
            Dim ret = sm.PasteSpecial(p_Format)

            ' The range PasteSpecial returns, not the input range, becomes the result that later
            ' elements operate on.
            accessor.result = OfficeTextRange2Type.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
