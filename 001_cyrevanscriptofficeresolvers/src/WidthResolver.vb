' Exposes a "Width" member to scripts for six Office UI subject types: command bars, their
' buttons, combo boxes, generic controls, popups and custom task panes. InitializeMetadata
' registers one nested action per subject type, and the metadata properties advertise the same set
' of subject type ids with an integer result. When a script step follows an object of one of those
' types, each action's CanHandle compares the previous result's TypeId with its own subject id.
' The matching Execute then either reads Width into an integer result or writes a new width and
' passes the original object along.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container importing IElementResolver instances can discover it without a direct
''' reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WidthResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Fills the inherited _actions list. The six actions differ only in their name string and the
    ''' subject type id they accept, and each of those ids also appears in SubjectTypeIds.
    ''' Supporting a new subject type therefore means adding both an action here and an id there.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim commandbar_action = New action_commandbar_width(ResolverActionAttributes.None)
        _actions.Add(commandbar_action)
        Dim commandbarbutton_action = New action_commandbarbutton_width(ResolverActionAttributes.None)
        _actions.Add(commandbarbutton_action)
        Dim commandbarcombobox_action = New action_commandbarcombobox_width(ResolverActionAttributes.None)
        _actions.Add(commandbarcombobox_action)
        Dim commandbarcontrol_action = New action_commandbarcontrol_width(ResolverActionAttributes.None)
        _actions.Add(commandbarcontrol_action)
        Dim commandbarpopup_action = New action_commandbarpopup_width(ResolverActionAttributes.None)
        _actions.Add(commandbarpopup_action)
        Dim customtaskpane_action = New action_customtaskpane_width(ResolverActionAttributes.None)
        _actions.Add(customtaskpane_action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Width"
        End Get
    End Property

    ''' <summary>
    ''' Builds a comma-separated list in the same order the actions are added above. Six ids are
    ''' joined by five commas, starting with OfficeCommandBarType.Id and ending with
    ''' OfficeCustomTaskPaneType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarType.Id + _
      "," + OfficeCommandBarButtonType.Id + _
      "," + OfficeCommandBarComboBoxType.Id + _
      "," + OfficeCommandBarControlType.Id + _
      "," + OfficeCommandBarPopupType.Id + _
      "," + OfficeCustomTaskPaneType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single result id is enough because every read path wraps its value with
    ''' IntegerType.Result. The write path returns the subject instead, which this property does not
    ''' describe.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared so callers can name this resolver's key, "office.width", without an instance. TypeId
    ''' below returns the same value, so the instance-level and type-level keys cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.width"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "width"
        End Get
    End Property

    ''' <summary>
    ''' Handles command bars. The base constructor receives, in this order, the action name, the
    ''' attributes, the subject type id it accepts and the integer result type id.
    ''' </summary>
    Public Class action_commandbar_width
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", _
                        attributes, _
                        OfficeCommandBarType.Id, _
                        IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Chooses this action purely by the TypeId of the previous step's result; the resolver,
        ''' scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            ' isSettingValue selects between assignment and lookup. Both branches set
            ' accessor.resolved to True, so the caller sees the step as finished either way.
            If accessor.isSettingValue Then
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Width = setVal
                ' After an assignment the step yields the previous result rather than the new
                ' width, so a chained expression keeps working on the same command bar. For
                ' example, setting width 200 leaves accessor.result holding the command bar
                ' result, not the integer 200.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.Width
                ' On reads the raw Width value is wrapped by IntegerType.Result, so later steps
                ' see it as an integer-typed result.
                accessor.result = IntegerType.Result(retVal)
                accessor.resolved = True
            End If

            ' Returns the same object stored in accessor.result, so callers may use either the
            ' return value or the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read/write pattern as the command bar action, but accepted only when the previous
    ''' result is typed OfficeCommandBarButtonType.Id.
    ''' </summary>
    Public Class action_commandbarbutton_width
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", _
                        attributes, _
                        OfficeCommandBarButtonType.Id, _
                        IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            If accessor.isSettingValue Then
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Width = setVal
                ' As with command bars, a write hands back the button's own result so further
                ' members can be applied to it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.Width
                accessor.result = IntegerType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Combo box variant. Its Execute mirrors the others: it reads IntegerVal for writes and wraps
    ''' Width with IntegerType.Result for reads.
    ''' </summary>
    Public Class action_commandbarcombobox_width
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", _
                        attributes, _
                        OfficeCommandBarComboBoxType.Id, _
                        IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            If accessor.isSettingValue Then
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Width = setVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.Width
                accessor.result = IntegerType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Generic command bar control variant, selected when the previous result carries
    ''' OfficeCommandBarControlType.Id rather than one of the other control ids listed in
    ''' SubjectTypeIds.
    ''' </summary>
    Public Class action_commandbarcontrol_width
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", _
                        attributes, _
                        OfficeCommandBarControlType.Id, _
                        IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            If accessor.isSettingValue Then
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Width = setVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.Width
                accessor.result = IntegerType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Popup variant, with identical logic and OfficeCommandBarPopupType.Id as the accepted
    ''' subject.
    ''' </summary>
    Public Class action_commandbarpopup_width
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", _
                        attributes, _
                        OfficeCommandBarPopupType.Id, _
                        IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            If accessor.isSettingValue Then
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Width = setVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.Width
                accessor.result = IntegerType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Custom task pane variant. Its subject is not a command bar item, yet it uses the same Width
    ''' get/set flow and integer result.
    ''' </summary>
    Public Class action_customtaskpane_width
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", _
                        attributes, _
                        OfficeCustomTaskPaneType.Id, _
                        IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            If accessor.isSettingValue Then
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Width = setVal
                ' Returning the pane's own result after a write lets a script continue with other
                ' pane members in the same chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.Width
                accessor.result = IntegerType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
