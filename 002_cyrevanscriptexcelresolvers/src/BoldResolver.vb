' Maps the Bold property of an Excel font object into the script engine for reading and assigning.
' InitializeMetadata registers one action keyed to ExcelFontType.Id. Its CanHandle accepts a
' previous result with that type id, and Execute touches Bold through late binding on the wrapped
' object. Reads return a generic ObjectType result rather than a typed boolean, and writes keep
' the font as the current result.
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver, so a composition container can create it with the
''' empty constructor.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(Global.cyrevan.script.common.IElementResolver))> _
Public Class BoldResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim _action_font_bold As New action_font_bold(Global.cyrevan.script.common.ResolverActionAttributes.None)
        _actions.Add(_action_font_bold)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Bold"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.bold"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bold"
        End Get
    End Property

    Public Class action_font_bold
        Inherits Global.cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As Global.cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, Global.cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As Global.cyrevan.script.common.IElementResolver, ByVal scope As Global.cyrevan.script.common.Scope, ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As Global.cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a font element qualifies, and a cell or range before this element is rejected.
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As Global.cyrevan.script.common.IElementResolver, ByVal scope As Global.cyrevan.script.common.Scope, ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As Global.cyrevan.script.common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The value arrives as text after CStr and ScriptUtils.UndoubleQuotes, and the
                ' late-bound Bold property receives that string, leaving any conversion to
                ' run-time binding.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim _font = accessor.prev.result.Obj
                _font.Bold = value
                ' The font, not the assigned value, becomes the result, so the chain stays on the
                ' font after a write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _font = accessor.prev.result.Obj
                Dim _result = _font.Bold
                ' Bold is wrapped as ObjectType, which is the id given in ResultTypeIds, so its
                ' raw value passes through unchanged in type.
                accessor.result = ObjectType.Result(_result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
