' Provides the script engine with a HelpFile element that reads or writes the help file path on
' four kinds of Office command bar objects. The class is exported through MEF as an
' IElementResolver, and InitializeMetadata fills the inherited _actions list with one nested
' action per subject type. Each action's CanHandle accepts a step only when the previous result
' carries its type id. Execute then works on accessor.prev.result.Obj through late binding. A read
' yields a StringType result, while a write stores the string and hands back the same subject so
' the expression can continue.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class HelpFileResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Handles HelpFile on a command bar button. The three actions below repeat this logic line for
    ''' line and differ only in the element name and the subject type id they check.
    ''' </summary>
    Public Class action_commandbarbutton_helpfile
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the element name, the attributes (Nothing when called from
            ' InitializeMetadata) and two type ids that mirror this resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("commandbarbutton", attributes, _
        OfficeCommandBarButtonType.Id, _
        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact type id match is accepted, so a previous result of another command bar
            ' type, such as a popup, is left to that type's own action.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                         ByVal scope As Scope, _
                                         ByVal context As ElementContext, _
                                         ByVal accessor As ElementAccessor) As Object

            ' isSettingValue selects the assignment form, where accessor.value holds the
            ' right-hand side, over a plain read.
            If accessor.isSettingValue Then
                ' The script value's string form passes through ScriptUtils.UndoubleQuotes before
                ' it reaches the Office object, so that call decides the exact text that gets
                ' stored.
                Dim strV As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' obj is typed Object, so HelpFile is resolved at run time by late binding. A
                ' subject without that member fails here with a run-time error rather than at
                ' compile time.
                obj.HelpFile = strV
                ' The result stays the subject itself, not the string just written, so whatever
                ' follows in the expression still works on the same command bar object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim o As Object = obj.HelpFile
                ' The value read is converted with CStr and wrapped as a StringType result, which
                ' matches the result type id given to the base constructor.
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Uses the same get and set logic as the button action, matched on the combo box type id and
    ''' the element name commandbarcombobox.
    ''' </summary>
    Public Class action_commandbarcombobox_helpfile
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, _
        OfficeCommandBarComboBoxType.Id, _
        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                         ByVal scope As Scope, _
                                         ByVal context As ElementContext, _
                                         ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim strV As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.HelpFile = strV
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim o As Object = obj.HelpFile
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Covers the generic command bar control type. Because CanHandle compares ids exactly, a
    ''' button or popup result does not fall through to this action.
    ''' </summary>
    Public Class action_commandbarcontrol_helpfile
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, _
        OfficeCommandBarControlType.Id, _
        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                         ByVal scope As Scope, _
                                         ByVal context As ElementContext, _
                                         ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim strV As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.HelpFile = strV
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim o As Object = obj.HelpFile
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Popup variant of the same HelpFile access, keyed on OfficeCommandBarPopupType.Id.
    ''' </summary>
    Public Class action_commandbarpopup_helpfile
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, _
        OfficeCommandBarPopupType.Id, _
        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                         ByVal scope As Scope, _
                                         ByVal context As ElementContext, _
                                         ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim strV As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.HelpFile = strV
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim o As Object = obj.HelpFile
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Adds one instance of each nested action to the inherited _actions list. SubjectTypeIds lists
    ''' the same four type ids, so the two stay in step when an action is added or removed.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_helpfile_val = New action_commandbarbutton_helpfile(Nothing)
        _actions.Add(action_commandbarbutton_helpfile_val)
        Dim action_commandbarcombobox_helpfile_val = New action_commandbarcombobox_helpfile(Nothing)
        _actions.Add(action_commandbarcombobox_helpfile_val)
        Dim action_commandbarcontrol_helpfile_val = New action_commandbarcontrol_helpfile(Nothing)
        _actions.Add(action_commandbarcontrol_helpfile_val)
        Dim action_commandbarpopup_helpfile_val = New action_commandbarpopup_helpfile(Nothing)
        _actions.Add(action_commandbarpopup_helpfile_val)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HelpFile"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the four subject ids with commas and no spaces, one per registered action, in
            ' the same order that InitializeMetadata adds them.
            Return OfficeCommandBarButtonType.Id & "," & _
                OfficeCommandBarComboBoxType.Id & "," & _
                OfficeCommandBarControlType.Id & "," & _
                OfficeCommandBarPopupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance. TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.helpfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Holds a single image key, not a comma list like SubjectTypeIds.
            Return "helpfile"
        End Get
    End Property
End Class
