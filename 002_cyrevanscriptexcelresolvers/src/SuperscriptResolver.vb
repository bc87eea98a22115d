' Reads or writes the Superscript property of an Excel font object from scripts, through a
' resolver exported by MEF as an IElementResolver. InitializeMetadata registers one action with no
' parameters. CanHandle accepts it when the previous chain element is a font. Execute branches on
' whether the accessor is assigning a value or reading one.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class SuperscriptResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "font-superscript"
        ' No parameters are added because the property is reached directly on the font, not
        ' through a call with arguments.
        Dim action_font_superscript As New action_font_superscript(0)
        _actions.Add(action_font_superscript)
#End Region

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Superscript"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.superscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "superscript"
        End Get
    End Property

    Public Class action_font_superscript
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Object
            ' In the assignment branch, the value comes from AnyVal and has its surrounding double
            ' quotes stripped before it is set through late binding.
            If accessor.isSettingValue = True Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject As Object = accessor.prev.result.Obj
                subject.Superscript = value

                ' After a set, the result stays the font itself rather than the assigned value, so
                ' a chain can continue on the same font.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' In the read branch, the value is wrapped as a generic object result, since
                ' ResultTypeIds declares ObjectType rather than a boolean.
                Dim result As Object = subject.Superscript

                accessor.result = cyrevan.script.common.ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
