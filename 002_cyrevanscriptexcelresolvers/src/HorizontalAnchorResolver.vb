' Reads and assigns HorizontalAnchor on a TextFrame2 element. The single nested action accepts a
' step only when the previous result carries the TextFrame2 type id. A read wraps the late-bound
' value as the Office horizontal-anchor type. A write stores a string into the object and hands on
' the previous result unchanged.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class HorizontalAnchorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The resolver is registered with exactly one action, so a TextFrame2 subject is the only
        ' input it can handle.
        _actions.Add(New action_textframe2_horizontalanchor(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HorizontalAnchor"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTextFrame2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return office.OfficeMsoHorizontalAnchorType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.horizontalanchor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "horizontalanchor"
        End Get
    End Property
    Class action_textframe2_horizontalanchor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, office.OfficeMsoHorizontalAnchorType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check uses the type id alone. The setter and getter paths share this single
            ' test, so both are gated by the same subject type.
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On a write, accessor.result is set to the previous result, not to the anchor value.
            ' The element handed on is therefore still the text frame that was just modified.
            If accessor.isSettingValue Then
                ' The incoming value goes through CStr and then ScriptUtils.UndoubleQuotes before
                ' it is assigned. The property receives a String, whatever type the script value
                ' had.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim prev As Object = accessor.prev.result.Obj
                prev.HorizontalAnchor = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev As Object = accessor.prev.result.Obj
                ' On a read, the late-bound value is wrapped as OfficeMsoHorizontalAnchorType,
                ' matching ResultTypeIds, so later steps see that type id.
                Dim val As Object = prev.HorizontalAnchor
                accessor.result = office.OfficeMsoHorizontalAnchorType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
