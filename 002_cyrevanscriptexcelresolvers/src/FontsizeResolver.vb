' Resolves FontSize on an Excel text-effect-format object, reading or writing it as a Double.
' Exported under IElementResolver, the resolver registers a single action, whose CanHandle accepts
' only a previous result with ExcelTextEffectFormatType's id. Execute either assigns the
' accessor's DoubleVal to FontSize and keeps the owner as the step's result, or reads FontSize and
' wraps it with DoubleType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class FontSizeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_texteffectformat_fontsize = New action_texteffectformat_fontsize(Nothing)
        _actions.Add(action_texteffectformat_fontsize)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "FontSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result id is DoubleType's, matching what the read branch wraps, even though a
            ' write leaves the owner as the result.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.fontsize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "fontsize"
        End Get
    End Property

    Public Class action_texteffectformat_fontsize
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.FontSize
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.FontSize
            If accessor.isSettingValue Then
                ' FontSize receives the Double from DoubleVal as a number, and any conversion
                ' happens at run time.
                Dim prop As Double = accessor.value.DoubleVal
                Dim prev = accessor.prev.result.Obj
                prev.FontSize = prop
                ' After a write, the result stays the text-effect-format result, so a following
                ' step in the chain works on the owner rather than on the number.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev = accessor.prev.result.Obj
                Dim obj = prev.FontSize
                ' For example, a FontSize of 12 comes back wrapped by DoubleType.Result; the
                ' wrapped value is also left on accessor.result before it is returned.
                accessor.result = DoubleType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
