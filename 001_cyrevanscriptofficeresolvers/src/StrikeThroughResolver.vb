' Lets scripts read and write the StrikeThrough property of a Font2 object taken from the previous
' step of an element access. InitializeMetadata registers one action in the inherited _actions
' list. That action's CanHandle accepts only OfficeFont2Type.Id results, and its Execute writes
' the script's value or reads the current one through late binding, wrapping reads as
' OfficeMsoTriStateType results.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StrikeThroughResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_font2_strikethrough

        actionClass = New action_font2_strikethrough(ResolverActionAttributes.None)
        _actions.Add(actionClass)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StrikeThrough"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject type is shared with StrikeResolver; the two differ in the property they
            ' touch and in the result type, which is OfficeMsoTriStateType.Id here.
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.strikethrough"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "strikethrough"
        End Get
    End Property

    Public Class action_font2_strikethrough : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim typeId As String = accessor.prev.result.typeId

            ' Example: a previous result typed OfficeFont2Type.Id returns True here, while one
            ' typed OfficeBulletFormat2Type.Id falls through to False.
            If typeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' The written value comes from AnyVal through ScriptUtils.UndoubleQuotes as a
                ' String; conversion to the property's type is left to the late-bound assignment
                ' that follows.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.StrikeThrough = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.StrikeThrough
                ' Reads are wrapped as OfficeMsoTriStateType results without the value being
                ' inspected.
                accessor.result = OfficeMsoTriStateType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
