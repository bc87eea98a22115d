' Adds a script element named Parameter that reads or assigns the Parameter string of four kinds
' of command bar item: button, combo box, control and popup. InitializeMetadata registers one
' action per kind. Each action's CanHandle matches exactly one of those type ids on the previous
' result. All four Execute bodies share the same logic. When the accessor is setting a value, the
' new string is written to the subject and the subject itself is passed on as the result.
' Otherwise, the current value is read and returned as a string result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF exports the class as an IElementResolver, so the composition container can collect it with
''' the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ParameterResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The four actions differ only in the subject type id they accept, so supporting another
    ''' command bar kind means adding one more action class here and its id to SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_parameter = New action_commandbarbutton_parameter(0)
        _actions.Add(action_commandbarbutton_parameter)

        Dim action_commandbarcombobox_parameter = New action_commandbarcombobox_parameter(0)
        _actions.Add(action_commandbarcombobox_parameter)

        Dim action_commandbarcontrol_parameter = New action_commandbarcontrol_parameter(0)
        _actions.Add(action_commandbarcontrol_parameter)

        Dim action_commandbarpopup_parameter = New action_commandbarpopup_parameter(0)
        _actions.Add(action_commandbarpopup_parameter)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Parameter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject ids are joined with commas into one string, one id for each action
            ' registered in InitializeMetadata; keep the two lists in step.
            Return OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarPopupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Only the read path yields a string; the write path returns the previous result
            ' unchanged, whatever its type.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.parameter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "parameter"
        End Get
    End Property

    Public Class action_commandbarbutton_parameter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' The button action accepts the step only when the preceding result carries the command
        ''' bar button type id; the resolver, scope and context arguments are ignored.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects between assignment and lookup for the same element, so one
            ' action serves both directions.
            If (accessor.isSettingValue) Then
                ' The incoming value's StrVal is passed through ScriptUtils.UndoubleQuotes before
                ' being assigned to the subject.
                Dim newval = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj_subject = accessor.prev.result.Obj
                obj_subject.Parameter = newval
                ' On assignment, the result is the subject's own result rather than the new
                ' string, so a chain continues on the same command bar object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_subject = accessor.prev.result.Obj
                Dim val = obj_subject.Parameter
                ' On lookup, the value is converted with CStr and wrapped as a string result,
                ' matching ResultTypeIds.
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcombobox_parameter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Matches only command bar combo box results; otherwise this action is identical to the
        ''' button action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The same read and assignment logic as the button action, applied to a combo box
            ' subject.
            If (accessor.isSettingValue) Then
                Dim newval = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj_subject = accessor.prev.result.Obj
                obj_subject.Parameter = newval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_subject = accessor.prev.result.Obj
                Dim val = obj_subject.Parameter
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcontrol_parameter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Matches only results tagged with the generic command bar control type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarControlType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The same read and assignment logic as the other actions, here for a generic command
            ' bar control.
            If (accessor.isSettingValue) Then
                Dim newval = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj_subject = accessor.prev.result.Obj
                obj_subject.Parameter = newval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_subject = accessor.prev.result.Obj
                Dim val = obj_subject.Parameter
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarpopup_parameter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Matches only command bar popup results.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The same read and assignment logic again, with a popup as the subject.
            If (accessor.isSettingValue) Then
                Dim newval = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj_subject = accessor.prev.result.Obj
                obj_subject.Parameter = newval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_subject = accessor.prev.result.Obj
                Dim val = obj_subject.Parameter
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
