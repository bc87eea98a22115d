' Reads and writes UseTextColor on a bullet format object for scripts. One exported resolver
' carries a single action matched on OfficeBulletFormat2Type, and its Execute branches on
' accessor.isSettingValue. Reading wraps the late-bound property value as an OfficeMsoTriStateType
' result. Writing assigns the incoming value and leaves the bullet format itself as the result, so
' further steps can continue on it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UseTextColorResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_bulletformat2_usetextcolor(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseTextColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeBulletFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is a tri-state rather than Boolean, matching what the read branch
            ' wraps.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.usetextcolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UseTextColorResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usetextcolor"
        End Get
    End Property

    Public Class action_bulletformat2_usetextcolor
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action handles only a bullet format subject. Everything else returns False.
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal, not StrVal, is taken here, passed through ScriptUtils.UndoubleQuotes and
                ' held as a String. Any conversion to the property's own type is left to the
                ' late-bound assignment below.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prevObj As Object = accessor.prev.result.Obj
                prevObj.UseTextColor = v
                ' A write returns the previous result unchanged, so the chain keeps pointing at
                ' the bullet format instead of the value just set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj As Object = accessor.prev.result.Obj
                ' This is a late-bound read. The raw value goes straight into
                ' OfficeMsoTriStateType.Result with no conversion here.
                Dim value As Object = prevObj.UseTextColor
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
