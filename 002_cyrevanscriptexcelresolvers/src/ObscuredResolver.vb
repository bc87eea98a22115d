' Handles the Obscured setting of an Excel shadow format in scripts through one action named
' "shadowformat". InitializeMetadata registers it. CanHandle requires the preceding result to be
' typed ExcelShadowFormatType. Execute either reads Obscured into an OfficeMsoTriStateType result
' or, when isSettingValue is set, writes the incoming value and keeps the shadow format as the
' result. The office import supplies the tri-state type.
Imports cyrevan.script.common
Imports cyrevan.script.office

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ObscuredResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

' ---------------------------------------------------------
' Action: shadowformat
' ---------------------------------------------------------
Dim obscured_shadowformat As action_shadowformat_obscured = new action_shadowformat_obscured(0)

' This single registration is all that links the shadow-format subject to this resolver.
_actions.Add(obscured_shadowformat)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Obscured"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShadowFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is typed as an Office tri-state, not as a Boolean.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.obscured"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "obscured"
        End Get
    End Property

    Public Class action_shadowformat_obscured
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name and type ids stay in step with the outer class properties.
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result of ExcelShadowFormatType passes this check.
            If (accessor.prev.result.TypeId = ExcelShadowFormatType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value arrives through AnyVal and is passed through
                ' ScriptUtils.UndoubleQuotes before it is assigned to Obscured.
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject = accessor.prev.result.Obj
                subject.Obscured = newVal
                ' Returning the previous result after a set lets a script go on configuring the
                ' same shadow format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim ret = subject.Obscured
                ' A read wraps the Obscured value as OfficeMsoTriStateType, so later elements see
                ' that TypeId.
                accessor.result = OfficeMsoTriStateType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
