' Exposes a text-frame deletion as a script element. The class is exported through MEF as an
' IElementResolver and registers one action during metadata initialization. That action clears the
' text of the object produced by the previous step in the accessor chain. CanHandle accepts the
' step only when the previous result carries the ExcelTextFrame2 type id, and Execute then
' performs the deletion and records an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DeleteTextResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Only this one action is registered, so text frames are the sole subject this resolver
        ' accepts.
        Dim action_textframe2_deletetext As New action_textframe2_deletetext(0)
        _actions.Add(action_textframe2_deletetext)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DeleteText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.deletetext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "deletetext"
        End Get
    End Property

    Public Class action_textframe2_deletetext
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the previous step's type id; the scope, context and
            ' resolver arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim av = accessor.prev.result.Obj
            av.DeleteText()
            ' The deletion yields no value, so the accessor records an empty-type result and is
            ' flagged resolved before that result is returned.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
