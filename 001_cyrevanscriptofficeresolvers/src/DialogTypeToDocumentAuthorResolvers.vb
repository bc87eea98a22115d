' Exposes ten Office automation members to the script engine as resolvers: a file dialog's
' DialogType, four command-bar flags, a shared workspace's Disconnect method, two custom task pane
' dock settings and a permission's DocumentAuthor. Each resolver is exported through MEF under
' IElementResolver. Each one describes itself with a name, an "office."-prefixed Id, subject and
' result type ids and an image key, and registers exactly one nested action in InitializeMetadata.
' An action's CanHandle accepts a step only when the previous step's result carries the subject
' type id. Execute then takes that result's Obj, reaches the member through late binding, stores a
' result on the accessor and marks it resolved. Execute reads accessor.prev.result with no check
' of its own, so it relies on CanHandle having accepted the step first.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System.Runtime.InteropServices

#Region "Format Resolvers"

''' <summary>
''' The Export attribute lets an MEF container built over this assembly find the resolver through
''' the IElementResolver contract without hand registration. This resolver only reads DialogType and
''' offers no write path.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DialogTypeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the one action this resolver owns to the inherited _actions collection, with no
    ''' ResolverActionAttributes flags set.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _filedialog_dialogtype As New action_filedialog_dialogtype(ResolverActionAttributes.None)
        _actions.Add(_filedialog_dialogtype)
    End Sub

    ''' <summary>
    ''' Script-facing member name. Id and ImageKeys below repeat it in lower case, and Id also adds
    ''' the "office." prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DialogType"
        End Get
    End Property

    ''' <summary>
    ''' The action below passes this same id to its base constructor and compares against it in
    ''' CanHandle. Changing it in one place but not the others lets the resolver's metadata and the
    ''' action's matching disagree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFileDialogType.Id
        End Get
    End Property

    ''' <summary>
    ''' Execute wraps its value in this same type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFileDialogTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. TypeId forwards to it, so the type-level
    ''' and instance-level lookups return the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.dialogtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dialogtype"
        End Get
    End Property

    ''' <summary>
    ''' Action that reads DialogType from the file dialog object produced by the previous step in
    ''' the chain.
    ''' </summary>
    Public Class action_filedialog_dialogtype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base arguments are a lower-case subject key, the attributes, the subject type id
            ' and the result type id, in that order. They mirror the outer resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, OfficeMsoFileDialogTypeType.Id)
        End Sub

        ''' <summary>
        ''' Matches only on the previous result's TypeId. For example, a previous result whose
        ''' TypeId is OfficeCommandBarsType.Id yields False here, so this action is skipped for
        ''' command bars.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute never looks at accessor.isSettingValue, so every call reads the property and
        ''' replaces accessor.result, even when the accessor is in a setting state.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj and the local are declared As Object, so the member access on the next line is
            ' late-bound. It is resolved against the underlying automation object at run time, and
            ' a missing member fails only when this line runs.
            Dim _filedialog As Object = accessor.prev.result.Obj
            Dim dialogType As Object = _filedialog.DialogType

            ' The raw value goes into the dialog-type wrapper with no conversion here, so the
            ' wrapper receives whatever the automation object returned.
            accessor.result = OfficeMsoFileDialogTypeType.Result(dialogType)
            ' Setting resolved marks this step as finished. The same result is also returned to
            ' the caller.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Exported like DialogTypeResolver, but this resolver both reads and writes the command bars'
''' DisableAskAQuestionDropdown flag, with Boolean as the result type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisableAskAQuestionDropdownResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _commandbars_disableaskaquestiondropdown As New action_commandbars_disableaskaquestiondropdown(ResolverActionAttributes.None)
        _actions.Add(_commandbars_disableaskaquestiondropdown)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisableAskAQuestionDropdown"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.disableaskaquestiondropdown"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "disableaskaquestiondropdown"
        End Get
    End Property

    ''' <summary>
    ''' One of four command-bar actions in this region that share the same read/write shape. The
    ''' three others handle DisableCustomize, DisplayFonts and
    ''' DisplayKeysInTooltips/DisplayTooltips.
    ''' </summary>
    Public Class action_commandbars_disableaskaquestiondropdown
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed as command bars, the same test used by every
        ''' command-bar action here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Branches on accessor.isSettingValue between assignment and read. Both paths end with
        ''' resolved set to True and return accessor.result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is taken through BooleanVal and passed through
                ' ScriptUtils.UndoubleQuotes into a String, and that String is what gets assigned.
                ' Any conversion to the property's own type happens inside the late-bound
                ' assignment at run time.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim _commandbars As Object = accessor.prev.result.Obj
                _commandbars.DisableAskAQuestionDropdown = str
                ' After a write the step's result is the previous result itself, not the new flag
                ' value. A chained expression therefore continues on the same command bars object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _commandbars As Object = accessor.prev.result.Obj
                ' A read fetches the current value from the automation object each time. A read
                ' after a write on the same object reports whatever that object now returns.
                Dim disableAskAQuestionDropdown As Object = _commandbars.DisableAskAQuestionDropdown
                ' BooleanType.Result receives the untyped value directly. The DocumentAuthor read,
                ' by contrast, converts with CStr first.
                accessor.result = BooleanType.Result(disableAskAQuestionDropdown)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same shape as DisableAskAQuestionDropdownResolver, applied to DisableCustomize. Only the member
''' name, ids and image key differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisableCustomizeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _commandbars_disablecustomize As New action_commandbars_disablecustomize(ResolverActionAttributes.None)
        _actions.Add(_commandbars_disablecustomize)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisableCustomize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.disablecustomize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "disablecustomize"
        End Get
    End Property

    Public Class action_commandbars_disablecustomize
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Same command-bar type test. A step whose previous result is a custom task pane or
        ''' permission object is not handled here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Write path assigns and keeps the previous result. Read path wraps the current value as
        ''' Boolean.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' BooleanVal is read and turned into a String through UndoubleQuotes before the
                ' late-bound assignment on the next lines.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim _commandbars As Object = accessor.prev.result.Obj
                _commandbars.DisableCustomize = str
                ' Returning the subject keeps later chained members acting on the same command
                ' bars object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _commandbars As Object = accessor.prev.result.Obj
                Dim disableCustomize As Object = _commandbars.DisableCustomize
                accessor.result = BooleanType.Result(disableCustomize)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Disconnect is a method, not a property. The action calls it on a shared workspace and reports an
''' empty result, which is why ResultTypeIds is EmptyType.Id.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisconnectResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _sharedworkspace_disconnect As New action_sharedworkspace_disconnect(ResolverActionAttributes.None)
        _actions.Add(_sharedworkspace_disconnect)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Disconnect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.disconnect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "disconnect"
        End Get
    End Property

    Public Class action_sharedworkspace_disconnect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id here is EmptyType.Id, consistent with Execute storing
            ' EmptyType.Result().
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed as a shared workspace.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' No isSettingValue check, so each execution calls Disconnect once. Evaluating the same
        ''' step twice issues two calls.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim _sharedworkspace As Object = accessor.prev.result.Obj
            ' Late-bound method call on the workspace object. Any exception it raises propagates
            ' out of Execute before resolved is set.
            _sharedworkspace.Disconnect()
            ' The empty result replaces the workspace object as the step's result. Unlike the
            ' property setters, the chain does not continue on the same object after this step.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Read/write resolver for the command bars' DisplayFonts flag, following the same Boolean pattern
''' as DisableCustomizeResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayFontsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _commandbars_displayfonts As New action_commandbars_displayfonts(ResolverActionAttributes.None)
        _actions.Add(_commandbars_displayfonts)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayFonts"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.displayfonts"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayfonts"
        End Get
    End Property

    Public Class action_commandbars_displayfonts
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' On a write, returns the previous result. On a read, wraps the DisplayFonts value as
        ''' Boolean.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The setter path again takes BooleanVal through UndoubleQuotes, so the assigned
                ' value is a String handed to a late-bound property.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim _commandbars As Object = accessor.prev.result.Obj
                _commandbars.DisplayFonts = str
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _commandbars As Object = accessor.prev.result.Obj
                Dim displayFonts As Object = _commandbars.DisplayFonts
                accessor.result = BooleanType.Result(displayFonts)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Read/write resolver for DisplayKeysInTooltips on command bars, with the same metadata layout and
''' Boolean result type as the other command-bar resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayKeysInTooltipsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _commandbars_displaykeysintooltips As New action_commandbars_displaykeysintooltips(ResolverActionAttributes.None)
        _actions.Add(_commandbars_displaykeysintooltips)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayKeysInTooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.displaykeysintooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaykeysintooltips"
        End Get
    End Property

    Public Class action_commandbars_displaykeysintooltips
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' A write returns the command bars object unchanged for chaining. A read wraps the current
        ''' DisplayKeysInTooltips value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim _commandbars As Object = accessor.prev.result.Obj
                _commandbars.DisplayKeysInTooltips = str
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _commandbars As Object = accessor.prev.result.Obj
                Dim displayKeysInTooltips As Object = _commandbars.DisplayKeysInTooltips
                accessor.result = BooleanType.Result(displayKeysInTooltips)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Read/write resolver for DisplayTooltips on command bars. It is the last of the four command-bar
''' flag resolvers in this region.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayTooltipsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _commandbars_displaytooltips As New action_commandbars_displaytooltips(ResolverActionAttributes.None)
        _actions.Add(_commandbars_displaytooltips)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayTooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.displaytooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaytooltips"
        End Get
    End Property

    Public Class action_commandbars_displaytooltips
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same two branches as the other command-bar flags. Only the member name on the late-bound
        ''' object differs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim _commandbars As Object = accessor.prev.result.Obj
                _commandbars.DisplayTooltips = str
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _commandbars As Object = accessor.prev.result.Obj
                Dim displayTooltips As Object = _commandbars.DisplayTooltips
                accessor.result = BooleanType.Result(displayTooltips)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Read/write resolver for a custom task pane's DockPosition. Reads are reported through the
''' MsoCTPDockPosition wrapper type rather than Boolean or String.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DockPositionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _customtaskpane_dockposition As New action_customtaskpane_dockposition(ResolverActionAttributes.None)
        _actions.Add(_customtaskpane_dockposition)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DockPosition"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomTaskPaneType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCTPDockPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.dockposition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dockposition"
        End Get
    End Property

    Public Class action_customtaskpane_dockposition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, OfficeMsoCTPDockPositionType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed as a custom task pane.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Follows the setter/getter split used by the command-bar actions, but with a different
        ''' input accessor on the write path.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' This setter reads AnyVal instead of BooleanVal or StrVal, so the script value is
                ' not taken in a typed form before UndoubleQuotes turns it into the String
                ' assigned to DockPosition.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim _customtaskpane As Object = accessor.prev.result.Obj
                _customtaskpane.DockPosition = str
                ' The task pane object stays the step's result after a write, so further members
                ' can be applied to it in the same chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _customtaskpane As Object = accessor.prev.result.Obj
                Dim dockPosition As Object = _customtaskpane.DockPosition
                ' The read passes the raw late-bound value to the dock-position wrapper without
                ' converting it.
                accessor.result = OfficeMsoCTPDockPositionType.Result(dockPosition)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Read/write resolver for a custom task pane's DockPositionRestrict, parallel to
''' DockPositionResolver but with its own restrict result type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DockPositionRestrictResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _customtaskpane_dockpositionrestrict As New action_customtaskpane_dockpositionrestrict(ResolverActionAttributes.None)
        _actions.Add(_customtaskpane_dockpositionrestrict)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DockPositionRestrict"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomTaskPaneType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCTPDockPositionRestrictType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.dockpositionrestrict"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dockpositionrestrict"
        End Get
    End Property

    Public Class action_customtaskpane_dockpositionrestrict
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, OfficeMsoCTPDockPositionRestrictType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Write path uses AnyVal like DockPosition. Read path wraps the value in the restrict
        ''' wrapper type.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim _customtaskpane As Object = accessor.prev.result.Obj
                ' The late-bound assignment receives a String. Any conversion to the property's
                ' declared type happens at run time inside the call.
                _customtaskpane.DockPositionRestrict = str
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _customtaskpane As Object = accessor.prev.result.Obj
                Dim dockPositionRestrict As Object = _customtaskpane.DockPositionRestrict
                accessor.result = OfficeMsoCTPDockPositionRestrictType.Result(dockPositionRestrict)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Read/write resolver for a permission object's DocumentAuthor, reported with String as its result
''' type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DocumentAuthorResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _permission_documentauthor As New action_permission_documentauthor(ResolverActionAttributes.None)
        _actions.Add(_permission_documentauthor)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DocumentAuthor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.documentauthor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "documentauthor"
        End Get
    End Property

    Public Class action_permission_documentauthor
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result typed as a permission object.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Setting assigns a String and keeps the permission object as the result. Reading returns
        ''' the author wrapped as a String result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal is the typed accessor matching this resolver's String result.
                ' UndoubleQuotes is applied before the value is assigned.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim _permission As Object = accessor.prev.result.Obj
                _permission.DocumentAuthor = str
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _permission As Object = accessor.prev.result.Obj
                Dim documentAuthor As Object = _permission.DocumentAuthor
                ' CStr converts the late-bound value to String before wrapping. This is the only
                ' read in this region that converts explicitly; the Boolean, dialog-type and dock
                ' reads pass the raw Object.
                accessor.result = StringType.Result(CStr(documentAuthor))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

#End Region
