Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoCTPDockPositionBottomResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    ' This is marked Constant because the name always gives the same integer. The
    ' MsoCTPDockPosition group action carries no attributes.
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' The one action goes into the inherited _actions list, so this resolver has a single way to
    ' resolve its name: the zero-argument form tested in action_noparam.CanHandle. Execute itself
    ' never looks at arguments, so the zero-argument rule lives only in CanHandle.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' Scripts use this mixed-case spelling. The Id further down holds the same text lower-cased
      ' after the "office.msoctpdockposition." prefix.
      Return "msoCTPDockPositionBottom"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' This is the same integer type Id that the action constructor passes as its result type, so
      ' both report an integer.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This hangs the name under the dock-position group, not the control-type group, so it is
      ' only reached through a dock-position value.
      Return OfficeMsoCTPDockPositionType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id is the dock-position group Id, a dot, then the lower-cased name. Renaming the
      ' group means renaming this.
      Return "office.msoctpdockposition.msoctpdockpositionbottom"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Returning the shared Id means an instance and code holding only the class report the same
      ' string.
      Return msoCTPDockPositionBottomResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' "constant" is the image key that each resolver in this file returns.
      Return "constant"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject and result types must match SubjectTypeIds and ResultTypeIds above.
      MyBase.New("noparam", attributes, OfficeMsoCTPDockPositionType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' A call with arguments is refused by returning False.
      If Not accessor.Has0Params Then Return False

      ' Only the argument count decides. Resolver, scope and context are never read, so a bare
      ' msoCTPDockPositionBottom is accepted wherever this action is offered.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoCTPDockPositionBottom resolves to 3. The number reaches Office unchanged, so it must
      ' stay equal to the Office constant of the same name.
      Dim res As Result = IntegerType.Result(3)
      ' The Result is stored before the flag is raised, so whenever resolved reads True the
      ' accessor already holds the integer 3.
      accessor.result = res
      ' Execute has no branch that can fail or exit early, so every call ends with resolved set to
      ' True.
      accessor.resolved = True

      ' The value returned is read back from accessor.result, not taken from res, so the caller
      ' gets whatever the accessor now holds.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoCTPDockPositionFloatingResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    ' As with Bottom, one Constant action is registered, and it is the only entry in _actions for
    ' this resolver.
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' This is the script name. The Id below lower-cases it to "msoctpdockpositionfloating".
      Return "msoCTPDockPositionFloating"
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
      ' This is the same dock-position group Id used by Bottom and Left, so all three names sit
      ' side by side under one group.
      Return OfficeMsoCTPDockPositionType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The same group prefix is followed by the lower-cased name.
      Return "office.msoctpdockposition.msoctpdockpositionfloating"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Floating's TypeId reads its own class's Id, which keeps the three dock-position resolvers'
      ' identities distinct.
      Return msoCTPDockPositionFloatingResolver.Id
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
      ' The action gets its subject and result types as literal arguments, so they do not follow
      ' SubjectTypeIds or ResultTypeIds on their own and must be edited alongside them.
      MyBase.New("noparam", attributes, OfficeMsoCTPDockPositionType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Zero arguments only.
      If Not accessor.Has0Params Then Return False

      ' With no arguments the action always accepts. No other test is made.
      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoCTPDockPositionFloating resolves to 4.
      Dim res As Result = IntegerType.Result(4)
      ' The order is the same as in Bottom: the result first, then the flag. The value stored here
      ' is 4.
      accessor.result = res
      accessor.resolved = True

      ' The caller and the accessor both end up with the Result read back from accessor.result.
      Return accessor.result
    End Function

  End Class

End Class

'-----------------------------------------------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class msoCTPDockPositionLeftResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    Dim a As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      ' As an example of the naming rule, "msoCTPDockPositionLeft" lower-cased is
      ' "msoctpdockpositionleft", which follows the group prefix in the Id below.
      Return "msoCTPDockPositionLeft"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result type is the integer type, the same IntegerType.Id passed in the action
      ' constructor further down.
      Return IntegerType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCTPDockPositionType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      ' The Id is built as "office.msoctpdockposition", then ".", then "msoctpdockpositionleft",
      ' the same pattern as Bottom and Floating.
      Return "office.msoctpdockposition.msoctpdockpositionleft"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Left likewise returns its own shared Id rather than a sibling's.
      Return msoCTPDockPositionLeftResolver.Id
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
      ' The subject is the dock-position group, and the result is an integer.
      MyBase.New("noparam", attributes, OfficeMsoCTPDockPositionType.Id, IntegerType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' An accessor carrying any argument is turned away here, before the True below is reached.
      If Not accessor.Has0Params Then Return False

      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' msoCTPDockPositionLeft resolves to 0. Zero is a real dock position here and comes back
      ' with resolved set to True, so a zero result does not mean nothing was found.
      Dim res As Result = IntegerType.Result(0)
      ' In this file, 0, 3 and 4 belong to Left, Bottom and Floating. No two dock positions here
      ' share a number.
      accessor.result = res
      accessor.resolved = True

      ' This returns the Result read back from the accessor, the one just stored with value 0.
      Return accessor.result
    End Function

  End Class

End Class
