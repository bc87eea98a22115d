' Registers a script-level "Copy" operation for Office command bar buttons, combo boxes, generic
' controls, popups and TextRange2 objects, exported through MEF as an IElementResolver.
' InitializeMetadata builds one nested action per subject type and adds it to the inherited
' _actions list. When a script chain is resolved, each action's CanHandle tests the type id of the
' previous accessor's result. The matching Execute then late-binds Copy on the wrapped Office
' object, stores the wrapped result on the accessor and flags it as resolved. Command bar copies
' yield a command bar control, while a text range copy yields the empty type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute makes the class discoverable by a composition container under the
''' IElementResolver contract, so nothing constructs it directly.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CopyResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Each action is registered once, in this order. The four command bar actions declare the same
    ''' Bar and Before parameters, and the text range action declares none.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_cmdb As New action_commandbarbutton_copy(ResolverActionAttributes.None)

        ' Execute ignores these names and passes param1 then param2 positionally to Copy, so Bar
        ' must stay first and Before second.
        Dim param_bar = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_cmdb.Add(param_bar)
        Dim param_before = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_cmdb.Add(param_before)
        _actions.Add(action_cmdb)

        ' Same parameter layout as the button action, registered for combo box subjects.
        Dim action_cmdbc As New action_commandbarcombobox_copy(ResolverActionAttributes.None)

        Dim param_bar1 = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_cmdbc.Add(param_bar1)
        Dim param_before1 = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_cmdbc.Add(param_before1)
        _actions.Add(action_cmdbc)

        ' Generic control action, for results typed as a plain command bar control.
        Dim action_cmdc As New action_commandbarcontrol_copy(ResolverActionAttributes.None)

        Dim param_bar2 = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_cmdc.Add(param_bar2)
        Dim param_before2 = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_cmdc.Add(param_before2)
        _actions.Add(action_cmdc)

        ' Popup action, with the same Bar and Before layout as the other command bar actions.
        Dim action_cmdp As New action_commandbarpopup_copy(ResolverActionAttributes.None)

        Dim param_bar3 = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_cmdp.Add(param_bar3)
        Dim param_before3 = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_cmdp.Add(param_before3)
        _actions.Add(action_cmdp)


        ' No parameters are declared here, and its Execute never reads any, so any arguments
        ' supplied to a text range copy have no effect.
        Dim action_tr2 As New action_textrange2_copy(ResolverActionAttributes.None)
        _actions.Add(action_tr2)

    End Sub

    ''' <summary>
    ''' Handles Copy on a command bar button and returns the copy as a generic command bar control.
    ''' </summary>
    Public Class action_commandbarbutton_copy
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two arguments are the subject type id and the result type id; they match
            ' entries in the resolver's SubjectTypeIds and ResultTypeIds lists.
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, OfficeCommandBarControlType.Id)

        End Sub

        ''' <summary>
        ''' Matching uses string equality on the previous result's TypeId only, with no subtype
        ''' check. A result must carry exactly the button id to be routed here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The branch is chosen by argument count. For example, a script call with one argument
        ''' takes the Has1Params path and runs oElement.Copy(Bar).
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim oElement As Object
            Dim oParam1 As Object
            ' Branches are checked from zero to two parameters. With three or more, none match,
            ' and accessor.result is returned as it was, with resolved left unset.
            If accessor.Has0Params Then
                oElement = accessor.prev.result.Obj
                ' oElement is typed Object, so Copy is bound at run time against the COM object. A
                ' failure in the Office call propagates as an exception, and the accessor is not
                ' marked resolved.
                Dim res = oElement.Copy()
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has1Params Then
                oElement = accessor.prev.result.Obj
                ' The raw accessor parameter is converted by ScriptUtils before it is passed on,
                ' so Copy receives a parsed value rather than the script text.
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = oElement.Copy(oParam1)
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has2Params Then
                oElement = accessor.prev.result.Obj
                Dim oParam2
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                oParam2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both arguments are passed positionally: the first maps to Bar and the second to
                ' Before, matching the order declared in InitializeMetadata.
                Dim res = oElement.Copy(oParam1, oParam2)
                ' The result is wrapped as a generic command bar control, whatever kind of control
                ' was copied.
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            ' Only reached when the parameter count is above two.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Combo box variant; apart from the subject type id it behaves like the button action.
    ''' </summary>
    Public Class action_commandbarcombobox_copy
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, OfficeCommandBarControlType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same zero, one or two argument dispatch as the button action, returning a command bar
        ''' control wrapper.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim oElement As Object
            Dim oParam1 As Object
            If accessor.Has0Params Then
                oElement = accessor.prev.result.Obj
                Dim res = oElement.Copy()
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has1Params Then
                oElement = accessor.prev.result.Obj
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = oElement.Copy(oParam1)
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has2Params Then
                oElement = accessor.prev.result.Obj
                Dim oParam2
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                oParam2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = oElement.Copy(oParam1, oParam2)
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles results already typed as a generic command bar control; both subject and result use
    ''' the control type id.
    ''' </summary>
    Public Class action_commandbarcontrol_copy
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, OfficeCommandBarControlType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same dispatch; a copied control is wrapped with the type id it came in with.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim oElement As Object
            Dim oParam1 As Object
            If accessor.Has0Params Then
                oElement = accessor.prev.result.Obj
                Dim res = oElement.Copy()
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has1Params Then
                oElement = accessor.prev.result.Obj
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = oElement.Copy(oParam1)
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has2Params Then
                oElement = accessor.prev.result.Obj
                Dim oParam2
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                oParam2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = oElement.Copy(oParam1, oParam2)
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Popup variant; a copied popup is returned typed as a generic command bar control.
    ''' </summary>
    Public Class action_commandbarpopup_copy
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, OfficeCommandBarControlType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same zero, one or two argument dispatch as the other command bar actions.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim oElement As Object
            Dim oParam1 As Object
            If accessor.Has0Params Then
                oElement = accessor.prev.result.Obj
                Dim res = oElement.Copy()
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has1Params Then
                oElement = accessor.prev.result.Obj
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = oElement.Copy(oParam1)
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has2Params Then
                oElement = accessor.prev.result.Obj
                Dim oParam2
                oParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                oParam2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = oElement.Copy(oParam1, oParam2)
                accessor.result = OfficeCommandBarControlType.Result(res)
                accessor.resolved = True
                Return accessor.result
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Copies a TextRange2 and produces no value for the chain.
    ''' </summary>
    Public Class action_textrange2_copy
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' There is no parameter-count check here, unlike the command bar actions, so this path
            ' always calls Copy with no arguments.
            Dim oElement As Object = accessor.prev.result.Obj
            ' Any return value from Copy is discarded.
            oElement.Copy()
            ' An empty-typed result lets the chain end cleanly after the copy.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The script-facing operation name that scripts use to invoke this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Copy"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-separated list of every subject type id the nested actions accept, in the
            ' order the actions are registered.
            Return OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id + "," + OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only two result types are possible: a command bar control from the four command bar
            ' actions, or empty from the text range action.
            Return OfficeCommandBarControlType.Id + "," + EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' A shared identifier, also returned through the instance TypeId property.
            Return "office.copy"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key string for this resolver.
            Return "copy"
        End Get
    End Property

End Class
