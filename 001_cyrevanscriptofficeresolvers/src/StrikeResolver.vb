' Maps the script name Strike onto the Strike property of a Font2 object reached by the previous
' step of an element access. The single action registered in InitializeMetadata answers CanHandle
' for OfficeFont2Type.Id results. Its Execute either writes the script's value or reads the
' current one late-bound, and it wraps reads as OfficeMsoTextStrikeType results.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StrikeResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_font2_strike

        actionClass = New action_font2_strike(ResolverActionAttributes.None)
        _actions.Add(actionClass)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Strike"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' OfficeFont2Type.Id is also the subject of StrikeThroughResolver, which touches a
            ' different property and returns a different result type.
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTextStrikeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.strike"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "strike"
        End Get
    End Property

    Public Class action_font2_strike : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTextStrikeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' The value is taken through AnyVal rather than a typed getter, and after
                ' ScriptUtils.UndoubleQuotes it reaches Strike as a String.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.Strike = val
                ' Returning the previous result keeps the step pointing at the same Font2 object
                ' after the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Strike
                accessor.result = OfficeMsoTextStrikeType.Result(val)
                accessor.resolved = True
            End If

            ' Both branches set accessor.resolved before this return, so the accessor is marked
            ' resolved on every path that does not throw.
            Return accessor.result
        End Function

    End Class

End Class
