' Lets scripts read or write the Italic setting of a Font2 object, and MEF discovers it through
' the IElementResolver export. The single nested action handles a preceding result typed as Font2
' and branches on whether the accessor is assigning. A read wraps Italic as an MsoTriState result.
' A write passes the supplied value through ScriptUtils.UndoubleQuotes and assigns it, then hands
' the incoming Font2 result onward. InitializeMetadata registers the action, and the properties
' describe its subject and result types.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class ItalicResolver
    Inherits AbstractOfficeResolver


    Public Shadows Class action_font2_italic
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Input is a Font2 result and output is a tri-state result, matching SubjectTypeIds
            ' and ResultTypeIds below.
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends solely on the previous result's type id being the Font2 id.
            Return If(accessor.prev.result.TypeId = OfficeFont2Type.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects the assignment path; otherwise the current value is read.
            If accessor.isSettingValue Then
                ' AnyVal is processed by UndoubleQuotes before assignment, so a quoted script
                ' literal is not stored with its quote marks.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim font2 = accessor.prev.result.Obj
                font2.Italic = val
                ' After a write the step yields the same Font2 result it received, not the new
                ' Italic value, so any following step still operates on the font.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim font2 = accessor.prev.result.Obj
                Dim italic = font2.Italic
                ' A read produces the tri-state wrapper, consistent with ResultTypeIds.
                accessor.result = OfficeMsoTriStateType.Result(italic)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_font2_italic = New action_font2_italic(Nothing)
        Me._actions.Add(action_font2_italic)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Italic"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId forwards to the shared Id so instance and class share one key.
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.italic"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "italic"
        End Get
    End Property

End Class
