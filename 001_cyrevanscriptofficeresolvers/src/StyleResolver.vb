' Resolves the script name Style for three different Office objects: a bullet format, a
' command-bar button and a command-bar combo box. InitializeMetadata registers one action per
' subject type, and each action's CanHandle accepts only its own subject type id. All three
' Execute methods read or write the same late-bound Style member but wrap reads in different
' result types. As a result, one script name yields a numbered-bullet, button or combo style value
' depending on the subject. Writes return the previous result, so the step keeps the same object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StyleResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' There is one action per subject type, registered in the same order as the ids appear in
    ''' SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_bulletformat2_style

        actionClass = New action_bulletformat2_style(ResolverActionAttributes.None)
        _actions.Add(actionClass)

        Dim actionClass2 As action_commandbarbutton_style
        actionClass2 = New action_commandbarbutton_style(ResolverActionAttributes.None)
        _actions.Add(actionClass2)

        Dim actionClass3 As action_commandbarcombobox_style
        actionClass3 = New action_commandbarcombobox_style(ResolverActionAttributes.None)
        _actions.Add(actionClass3)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Style"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated list; each id pairs by position with the id in the same place in
            ' ResultTypeIds, matching the constructor arguments of the three actions.
            Return OfficeBulletFormat2Type.Id & "," & OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoNumberedBulletStyleType.Id & "," & OfficeMsoButtonStyleType.Id & "," & OfficeMsoComboStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.style"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "style"
        End Get
    End Property

    Public Class action_bulletformat2_style : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, OfficeMsoNumberedBulletStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Bullet-style writes take the value from AnyVal, run it through
            ' ScriptUtils.UndoubleQuotes and assign the resulting string to Style late-bound.
            If (accessor.isSettingValue) Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.Style = val
                ' The previous result, not the written value, becomes this step's result, so a
                ' chained access still works on the same bullet format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Style
                ' Bullet reads are wrapped as OfficeMsoNumberedBulletStyleType results.
                accessor.result = OfficeMsoNumberedBulletStyleType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_commandbarbutton_style : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, OfficeMsoButtonStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' This is the same late-bound Style member as in the other two actions; an object
                ' lacking it fails at run time.
                obj.Style = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Style
                ' The button action differs from the bullet action only in its subject id and in
                ' wrapping reads with OfficeMsoButtonStyleType.Result.
                accessor.result = OfficeMsoButtonStyleType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_commandbarcombobox_style : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, OfficeMsoComboStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim typeId As String = accessor.prev.result.typeId

            ' Example: a previous result typed OfficeCommandBarComboBoxType.Id passes this
            ' comparison, and its Style is then handled here, with reads wrapped as
            ' OfficeMsoComboStyleType.
            If typeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' A combo-box write follows the same pattern: AnyVal goes through
                ' ScriptUtils.UndoubleQuotes, is stored as a String and is assigned late-bound.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.Style = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Style
                ' Combo-box reads come back as OfficeMsoComboStyleType results, the third entry of
                ' ResultTypeIds.
                accessor.result = OfficeMsoComboStyleType.Result(val)
                accessor.resolved = True
            End If

            ' accessor.resolved is set on both branches before this return.
            Return accessor.result
        End Function

    End Class

End Class
