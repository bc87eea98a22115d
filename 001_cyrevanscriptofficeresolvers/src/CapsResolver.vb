' Exposes a script member named "Caps" on Office Font2 values, exported through MEF as an
' IElementResolver so the script engine can discover it. InitializeMetadata registers a single
' action. When a chain is evaluated, that action's CanHandle checks the type of the preceding
' element's result. Execute then either reads Caps and wraps it as an MsoTextCaps result, or
' writes a new value into it. The type ids reported by SubjectTypeIds and ResultTypeIds are the
' same strings the action passes to its base constructor, so change them together.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class CapsResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Keep SubjectTypeIds naming the same subject ids as the actions added to _actions here, since
    ''' the two describe the same mapping.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_font2_caps(ResolverActionAttributes.None)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Caps"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTextCapsType.Id

        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.caps"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "caps"
        End Get
    End Property

    Public Class action_font2_caps
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", _
                        attributes, _
                        OfficeFont2Type.Id, _
                        OfficeMsoTextCapsType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a preceding result whose TypeId equals the Font2 id exactly is accepted; every
            ' other type returns False.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' In assignment form the value comes from AnyVal, is converted with CStr and passed
            ' through ScriptUtils.UndoubleQuotes, then stored in Caps. The result is the Font2
            ' subject itself, not the assigned value, so a chain continues on the font object.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                With accessor.prev.result.Obj
                    .Caps = v
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                With accessor.prev.result.Obj
                    Dim v As Object = .Caps
                    ' In read form the raw Caps value is wrapped as an MsoTextCaps result with no
                    ' conversion.
                    accessor.result = OfficeMsoTextCapsType.Result(v)
                    accessor.resolved = True
                End With

            End If

            Return accessor.result
        End Function

    End Class

End Class
