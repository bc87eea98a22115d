' Exposes the NormalizedHeight property of a text-effect format object to scripts, for both
' reading and assignment. The MEF-exported resolver registers a single action with no parameters.
' That action only accepts a preceding element whose result has the text-effect format type id.
' Execute branches on whether the accessor is setting a value. A set writes the property and
' passes the subject through, while a get wraps the property value as an Office tri-state result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NormalizedHeightResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_texteffectformat_normalizedheight(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NormalizedHeight"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.normalizedheight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "normalizedheight"
        End Get
    End Property
    Public Class action_texteffectformat_normalizedheight
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev

            If prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment, the incoming AnyVal is converted with CStr and passed through
            ' ScriptUtils.UndoubleQuotes before being written to the property.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim subject = accessor.prev.result.Obj
                subject.NormalizedHeight = value
                ' After a set, the result is the unchanged previous result, which is the
                ' text-effect format object itself, not the new tri-state value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            Dim subject1 = accessor.prev.result.Obj
            ' Read path: the property value is wrapped by OfficeMsoTriStateType.Result, which
            ' matches the declared ResultTypeIds.
            Dim result = subject1.NormalizedHeight
            accessor.result = OfficeMsoTriStateType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
