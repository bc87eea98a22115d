' Gives scripts read and write access to the Italic property of an Excel font object. The
' MEF-exported resolver registers one nested action. CanHandle admits only accessors whose
' previous element is a font. Execute branches on whether the accessor is assigning a value. A
' read wraps the current Italic value as a generic object result, while a write stores the
' supplied value and passes the font itself on as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ItalicResolver
    Inherits AbstractExcelResolver

    Public Class action_font_italic
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue separates an assignment such as Italic = "True" from a plain read.
            If accessor.isSettingValue Then
                ' The assigned value is converted to a string with CStr and passed through
                ' UndoubleQuotes, so the font receives text rather than the original script value.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.Italic = val
                ' Returning the font rather than the new value lets the chain keep working on the
                ' same font after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim _retval = obj.Italic
                ' ObjectType is used here because ObjectType is the result type this resolver
                ' declares, not BooleanType.
                accessor.result = ObjectType.Result(_retval)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As ElementResolverAction

        a = New action_font_italic(0)

        _actions.Add(a)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Italic"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.italic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "italic"
        End Get
    End Property

End Class
