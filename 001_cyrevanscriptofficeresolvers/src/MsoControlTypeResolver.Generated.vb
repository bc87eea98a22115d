Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlLabelExResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    ' This action is marked Constant, unlike the MsoControlType group action, because the name
    ' always yields the same fixed number and takes no input.
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' The single Constant action is appended to the inherited _actions list. No other action is
    ' added, so only the bare name resolves. Execute never checks arguments itself, so the
    ' zero-argument rule exists only in CanHandle.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' Scripts use this mixed-case spelling. Lower-cased, "msoControlLabelEx" becomes the
      ' "msocontrollabelex" that ends the Id below.
      Return "msoControlLabelEx"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' This integer type Id is also passed as the result type to the action constructor, so the
      ' resolver and its action both promise an integer.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This places the name under the MsoControlType group, so it is reached through a value of
      ' that group type and not directly from the Office root.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id is the group Id, a dot, then the lower-cased script name. Renaming the group
      ' means renaming this too.
      Return "office.msocontroltype.msocontrollabelex"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Returning the shared Id lets an instance and code that only has the class agree on one
      ' identity string.
      Return msoControlLabelExResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' Every resolver in this file returns the literal "constant" as its image key.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject and result types must equal SubjectTypeIds and ResultTypeIds above, or the
      ' action and the resolver that owns it would disagree.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Any argument makes this return False rather than raise, so a call with arguments is
      ' simply not matched here.
      If Not accessor.Has0Params Then Return False

      ' Only the argument count is tested. Resolver, scope and context are not read, so acceptance
      ' does not depend on where in a script the name appears.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlLabelEx resolves to the integer 24. The number reaches Office unchanged, so it
      ' must stay equal to the Office constant of the same name.
      Dim res As Result = IntegerType.Result(24)
      ' The Result is stored on the accessor and also returned, so both paths carry the same
      ' object.
      accessor.result = res
      ' Setting resolved after result means the accessor never shows True while still lacking its
      ' value. The value stored here is 24.
      accessor.resolved = True

      ' The return value is read back from the accessor rather than taken from the local res.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlLabelResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    ' One action is enough, because this name never takes arguments and never varies.
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' As with every resolver in this file, one action is added in InitializeMetadata and nothing
    ' else goes into _actions.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' This is the script name as users type it, with its case. The Id below is the lower-cased
      ' form.
      Return "msoControlLabel"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result is an integer, matching the IntegerType.Id passed in the constructor of
      ' action_noparam below.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the control-type group, so msoControlLabel is found alongside
      ' msoControlLabelEx and the other names in this file, not under the dock-position group.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' As a worked example, the Id is "office.msocontroltype", then ".", then "msocontrollabel".
      ' The msoControlLabelEx Id differs only by its trailing "ex".
      Return "office.msocontroltype.msocontrollabel"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' TypeId must return this class's own Id. Pointing it at a sibling would make two names
      ' report the same identity.
      Return msoControlLabelResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' This is the shared "constant" key, as for the other members.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The action's types are passed as literals, not read from SubjectTypeIds or ResultTypeIds,
      ' so editing those properties alone leaves the action unchanged.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only the bare name resolves. Parentheses with arguments are not accepted.
      If Not accessor.Has0Params Then Return False

      ' With no arguments, the action accepts unconditionally.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlLabel resolves to 15. Changing the number changes what Office receives, not
      ' just what the script shows.
      Dim res As Result = IntegerType.Result(15)
      ' This stores 15, while msoControlLabelEx stores 24. The two label names carry different
      ' values even though their Ids share a prefix.
      accessor.result = res
      ' Every call to Execute ends with resolved True. No path leaves it False.
      accessor.resolved = True

      ' This hands back the Result now held by the accessor.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlOCXDropdownResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' One Constant action is the whole list, so a use of this name with arguments finds no action
    ' here that accepts it.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' The capitals in "OCX" are kept here. The Id lower-cases them to "ocx".
      Return "msoControlOCXDropdown"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result is an integer, the same Id given to the action as its result type.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the control-type group, the same as every other member in this file.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id has the lower-cased name after the group prefix. Keep it in step with Name above.
      Return "office.msocontroltype.msocontrolocxdropdown"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' This returns its own shared Id, "office.msocontroltype.msocontrolocxdropdown", so this
      ' resolver's identity differs from each sibling's.
      Return msoControlOCXDropdownResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' The image key "constant" is shared by all members. The group uses its own key instead.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject and result types here must match the resolver's properties.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' When the accessor does not report zero parameters, False is returned at once.
      If Not accessor.Has0Params Then Return False

      ' No scope or context test follows, so zero arguments is enough to be accepted.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlOCXDropdown resolves to 7. Each call builds a fresh Result, so callers never
      ' share one instance.
      Dim res As Result = IntegerType.Result(7)
      ' The integer 7 is placed on the accessor first, and the flag is set after it.
      accessor.result = res
      accessor.resolved = True

      ' This returns what accessor.result now holds, so the caller and the accessor see the same
      ' Result.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlPaneResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    ' This is marked Constant, like the other members, since the result depends on nothing at
    ' run time.
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' The script spelling is "msoControlPane". The Id below lower-cases it to "msocontrolpane".
      Return "msoControlPane"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Every member returns an integer, while the group returns the group type. That difference
      ' is what lets a script go from group to number.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' Following the pattern, this is the group Id "office.msocontroltype", a dot, then
      ' "msocontrolpane".
      Return "office.msocontroltype.msocontrolpane"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' TypeId and the shared Id return the same string for msoControlPane.
      Return msoControlPaneResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject type is the control-type group and the result type is the integer type. Both
      ' are passed literally rather than read from the resolver's properties.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The action declines whenever parameters are present.
      If Not accessor.Has0Params Then Return False

      ' This line is reached only when Has0Params is true.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlPane resolves to 21. The integer goes to Office as is.
      Dim res As Result = IntegerType.Result(21)
      ' This stores the integer 21 on the accessor before the flag is set.
      accessor.result = res
      ' This marks the accessor resolved on every call, because Execute has no branch that can
      ' skip it.
      accessor.resolved = True

      ' This returns the value read back from accessor.result.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlPopupResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' The one Constant action becomes the resolver's whole action list.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' Lower-cased, "msoControlPopup" gives "msocontrolpopup", the last segment of the Id below.
      Return "msoControlPopup"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result is an integer, matching the action's result type.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the control-type group, matching the first type Id argument in the action
      ' constructor.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id is the group prefix, a dot, and "msocontrolpopup".
      Return "office.msocontroltype.msocontrolpopup"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' This mirrors the shared Id, so instance and static lookups agree.
      Return msoControlPopupResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' The image key is the same for every member constant.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' These literal type Ids have to track the resolver's properties by hand, because no code
      ' links the two.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' A call with arguments is not handled here.
      If Not accessor.Has0Params Then Return False

      ' Every zero-argument call is accepted. Resolver, scope and context are not consulted.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlPopup resolves to 10. The number must stay equal to the Office constant named
      ' by Name.
      Dim res As Result = IntegerType.Result(10)
      ' This stores the integer 10 on the accessor.
      accessor.result = res
      ' The flag is set after the result, so it never runs ahead of the value.
      accessor.resolved = True

      ' This returns the Result read back from the accessor.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlSpinnerResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' A single action is added, the same Constant registration as its siblings.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' This is the script name. The Id lower-cases it to "msocontrolspinner".
      Return "msoControlSpinner"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result type is the integer type, the same as the action's.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the control-type group, matching the action constructor.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id prefix must equal the group Id for this name to be found under MsoControlType.
      Return "office.msocontroltype.msocontrolspinner"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' This returns its own shared Id, so the instance identity matches the class-level one.
      Return msoControlSpinnerResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' This is the same "constant" key as every other resolver in this file.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject type is the group, and the result type is an integer.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only zero-argument use is accepted.
      If Not accessor.Has0Params Then Return False

      ' Zero arguments is the only condition checked before accepting.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlSpinner resolves to 23.
      Dim res As Result = IntegerType.Result(23)
      ' The integer 23 goes onto the accessor first.
      accessor.result = res
      ' VB keywords ignore case, so the lower-case true here is the same Boolean True the other
      ' resolvers set.
      accessor.resolved = true

      ' This returns the Result read back from accessor.result.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlSplitButtonMRUPopupResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' One Constant action is added, as elsewhere in this file.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' The name keeps the MRU capitals as written. The Id below lower-cases it.
      Return "msoControlSplitButtonMRUPopup"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result type is the integer type, matching the action's.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the control-type group, the same Id the action constructor uses.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' As a worked example, "msoControlSplitButtonMRUPopup" lower-cased is
      ' "msocontrolsplitbuttonmrupopup", placed after "office.msocontroltype." to form this Id.
      Return "office.msocontroltype.msocontrolsplitbuttonmrupopup"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' This returns this class's own Id, not that of msoControlSplitButtonPopupResolver, whose
      ' name is nearly the same.
      Return msoControlSplitButtonMRUPopupResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' This is the shared "constant" image key.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The types are passed literally. They match the properties above only because they are
      ' written the same way.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' This refuses any argument.
      If Not accessor.Has0Params Then Return False

      ' With no arguments, the call is accepted without further checks.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlSplitButtonMRUPopup resolves to 14. Its neighbour msoControlSplitButtonPopup
      ' resolves to 13, so the two must not be swapped.
      Dim res As Result = IntegerType.Result(14)
      ' This stores the integer 14 on the accessor.
      accessor.result = res
      ' The lower-case true is the same Boolean True, because VB keywords are not case-sensitive.
      accessor.resolved = true

      ' This returns the value now held in accessor.result.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlSplitButtonPopupResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' One Constant action makes up the resolver's whole action list.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' This is the script name. Drop "MRU" from its neighbour's name and you get this one, so
      ' check both when editing either.
      Return "msoControlSplitButtonPopup"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the control-type group, matching the action constructor's first type Id.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The lower-cased name goes after the group prefix.
      Return "office.msocontroltype.msocontrolsplitbuttonpopup"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' This returns its own shared Id, "office.msocontroltype.msocontrolsplitbuttonpopup".
      Return msoControlSplitButtonPopupResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject and result type Ids are given literally, as in every action here.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' No arguments are allowed.
      If Not accessor.Has0Params Then Return False

      ' This line is reached only when there are no parameters.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlSplitButtonPopup resolves to 13.
      Dim res As Result = IntegerType.Result(13)
      ' The integer 13 is stored on the accessor, while msoControlSplitButtonMRUPopup stores 14.
      accessor.result = res
      ' The lower-case true is the same Boolean as True.
      accessor.resolved = true

      ' This returns the Result read back from the accessor.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlSplitDropdownResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' One Constant action is added, as for every name in this file.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' This is the script spelling. Its Id segment is "msocontrolsplitdropdown".
      Return "msoControlSplitDropdown"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id follows the same group-plus-name pattern as its siblings.
      Return "office.msocontroltype.msocontrolsplitdropdown"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' This returns this class's shared Id, which keeps TypeId and Id in step.
      Return msoControlSplitDropdownResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject and result type Ids are literal and match the resolver's properties.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The action declines calls with parameters.
      If Not accessor.Has0Params Then Return False

      ' Every call without arguments is accepted.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlSplitDropdown resolves to 6.
      Dim res As Result = IntegerType.Result(6)
      ' This stores 6, the smallest value among the control-type names in this file.
      accessor.result = res
      ' The lower-case true is the ordinary Boolean True in VB.
      accessor.resolved = true

      ' This returns the accessor's stored Result.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlSplitExpandingGridResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' A single Constant action is added to _actions.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' The name is lower-cased to "msocontrolsplitexpandinggrid" for the Id below.
      Return "msoControlSplitExpandingGrid"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the control-type group, like its siblings.
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id keeps the group prefix and the lower-cased name.
      Return "office.msocontroltype.msocontrolsplitexpandinggrid"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' The resolver's own shared Id is returned as TypeId.
      Return msoControlSplitExpandingGridResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' These are the same literal type Ids as every control-type action in this file.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Zero arguments only.
      If Not accessor.Has0Params Then Return False

      ' There is no condition beyond the zero-argument check.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlSplitExpandingGrid resolves to 17.
      Dim res As Result = IntegerType.Result(17)
      ' This stores 17 on the accessor before setting the flag.
      accessor.result = res
      ' Every call ends with the accessor marked resolved.
      accessor.resolved = True

      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoControlWorkPaneResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' One Constant action is added, and nothing else goes into _actions.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' This is the script name. Compare msoControlPane, whose Id ends in "msocontrolpane" while
      ' this one ends in "msocontrolworkpane".
      Return "msoControlWorkPane"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result is an integer, matching the action.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoControlTypeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' Group prefix plus the lower-cased name.
      Return "office.msocontroltype.msocontrolworkpane"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' This returns its own Id, not msoControlPane's, even though both names mention panes.
      Return msoControlWorkPaneResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' The "constant" key again, returned by all eleven resolvers in this file.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' These are literal control-type and integer Ids, as in the other actions.
      MyBase.New("noparam", attributes, OfficeMsoControlTypeType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Any argument makes this return False.
      If Not accessor.Has0Params Then Return False

      ' Zero arguments are accepted without further checks.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoControlWorkPane resolves to 25. It is distinct from msoControlPane, which gives 21.
      Dim res As Result = IntegerType.Result(25)
      ' Values across this file are Label 15, LabelEx 24, OCXDropdown 7, Pane 21, Popup 10,
      ' Spinner 23, SplitButtonPopup 13, SplitButtonMRUPopup 14, SplitDropdown 6,
      ' SplitExpandingGrid 17 and WorkPane 25. No two are equal, so check any changed value
      ' against this list.
      accessor.result = res
      ' This marks the accessor resolved after 25 has been stored.
      accessor.resolved = True

      ' This returns the Result read back from the accessor.
      Return accessor.result
    End Function

  End Class

End Class
