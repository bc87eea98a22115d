' Exposes ToggleVerticalText on text-effect format objects as a script call with no parameters and
' no return value. One action is registered, keyed to the text-effect-format type id. CanHandle
' compares the previous result's type id with that id. Once that check passes, Execute calls the
' method on the wrapped object and returns an empty result marked as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' ToggleVerticalText Resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ToggleVerticalTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' common actions ----------------------------------
        ' TextEffectFormat as subject
        Dim atexteffectformat_toggleverticaltext As New action_texteffectformat_toggleverticaltext(ResolverActionAttributes.None)
        _actions.Add(atexteffectformat_toggleverticaltext)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ToggleVerticalText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only one subject type is handled, so no comma-separated list of ids is needed here.
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.toggleverticaltext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "toggleverticaltext"
        End Get
    End Property

    Public Class action_texteffectformat_toggleverticaltext
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is an exact id comparison: a previous result with any other type id is refused.
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            ' The method is invoked for its effect only. isSettingValue is ignored and nothing is
            ' read back from the object.
            subject.ToggleVerticalText()

            ' EmptyType.Result matches the EmptyType id passed to the base constructor and
            ' declared in ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
