' Defines sixteen resolvers, each exported through MEF as an IElementResolver, that give the
' script layer names for three Office callout enumerations and their members. Three type resolvers
' take OfficeType.Id as subject and produce a Result tagged with an enumeration type id. Thirteen
' member resolvers take that same enumeration type id as subject and produce a fixed integer
' through IntegerType.Result. Every resolver registers one nested action_noparam in
' InitializeMetadata. That action accepts only an accessor with zero params, and its Execute
' stores the result on the accessor, marks it resolved and returns it. The chain connects only
' while each type resolver's ResultTypeIds equals the SubjectTypeIds of its members.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Member resolver for msoCalloutAngle90. MEF finds it through the Export attribute, and nothing in
''' this file constructs it directly.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutAngle90Resolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Adds the one action this resolver owns. With only action_noparam in _actions, the bare name is
  ''' the only form it can match. Member resolvers pass ImageKey, while the three type resolvers
  ''' pass None.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  ''' <summary>
  ''' Mixed-case name. The Id below holds the same text lower-cased under the enumeration's prefix.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutAngle90"
    End Get
  End Property

  ''' <summary>
  ''' Integer result and angle-type subject. Keep both in step with the last two arguments of
  ''' action_noparam's base constructor.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutAngleTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Built from MsoCalloutAngleTypeResolver's Id "office.msocalloutangletype", then ".", then the
  ''' lower-cased Name "msocalloutangle90". It is Shared so it can be read without an instance, and
  ''' TypeId returns the same string.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutangletype.msocalloutangle90"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' "constant" is the key used by all thirteen member resolvers in this file. The type resolvers
  ''' each return their own key instead.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Each resolver nests its own action_noparam, so the thirteen identical-looking classes do not
  ''' collide by name.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' "noparam" names the action. The third and fourth arguments repeat the enclosing resolver's
      ' SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeMsoCalloutAngleTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' The accessor decides the match. A bare msoCalloutAngle90 passes, but a form carrying
    ''' arguments such as msoCalloutAngle90(1) gets False.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' The resolver, scope and context arguments are not read, so every run yields the same fixed
    ''' value.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Wraps the integer 5 as an IntegerType result.
      Dim r = IntegerType.Result(5)
      ' The result is stored before resolved is set to True. Returning accessor.result then hands
      ' the caller the same object the accessor holds.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutAngleAutomatic, which belongs to the same enumeration subject as
''' msoCalloutAngle90.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutAngleAutomaticResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers the single no-parameter action with the ImageKey attribute, the same as its sibling
  ''' angle members.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutAngleAutomatic"
    End Get
  End Property

  ''' <summary>
  ''' Yields an integer from the angle-type subject. If either id changed here, the matching
  ''' argument in action_noparam's constructor would also need changing.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutAngleTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Prefix "office.msocalloutangletype" plus the lower-cased Name gives
  ''' "office.msocalloutangletype.msocalloutangleautomatic".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutangletype.msocalloutangleautomatic"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' No-parameter action specific to msoCalloutAngleAutomatic.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutAngleTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Returns True only for the zero-parameter form. Every other call shape is declined.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Execute produces the integer 1. msoCalloutDropCustom and msoCalloutOne also produce 1, so
    ''' the integer alone does not show which name it came from.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(1)
      ' Writes the result into the accessor, sets the resolved flag, then returns that stored
      ' object.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutAngleMixed, the third and last angle-type member in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutAngleMixedResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Same registration pattern: one action_noparam with ImageKey.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutAngleMixed"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  ''' <summary>
  ''' Subject is the angle type, so this name is reached from the value produced by
  ''' MsoCalloutAngleTypeResolver.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutAngleTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' "office.msocalloutangletype" + "." + "msocalloutanglemixed" yields this id.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutangletype.msocalloutanglemixed"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutAngleMixed.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutAngleTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Zero params required, so msoCalloutAngleMixed with arguments is not accepted here.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' The value -2 is returned as an ordinary IntegerType result. Both other Mixed members,
    ''' msoCalloutDropMixed and msoCalloutMixed, return -2 as well.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(-2)
      ' Stores the result on the accessor, marks it resolved and returns the same reference.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Type resolver for the name MsoCalloutAngleType. Its subject is OfficeType.Id, and its result
''' type is the enumeration that the three angle members above accept as subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoCalloutAngleTypeResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Passes ResolverActionAttributes.None rather than ImageKey, which is the difference from the
  ''' member resolvers.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.None)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoCalloutAngleType"
    End Get
  End Property

  ''' <summary>
  ''' Result type OfficeMsoCalloutAngleTypeType.Id equals the SubjectTypeIds of msoCalloutAngle90,
  ''' msoCalloutAngleAutomatic and msoCalloutAngleMixed. This equality links the type to its
  ''' members.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMsoCalloutAngleTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Subject is OfficeType.Id, one level above the enumeration.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  ''' <summary>
  ''' This string is the prefix that every angle member Id starts with. Renaming it would leave
  ''' those three ids under a different prefix unless they are changed as well.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutangletype"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' Own image key, equal to the last segment of Id, instead of "constant".
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msocalloutangletype"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The argument order matches the member actions: subject OfficeType.Id first, then the
      ' enumeration type id as result.
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCalloutAngleTypeType.Id)
    End Sub

    ''' <summary>
    ''' Only the bare MsoCalloutAngleType is accepted. A form with parameters is not.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Builds a Result that carries no value, only a TypeId. What it hands on is the enumeration
      ' type itself, not an integer.
      Dim r = New Result()
      ' Sets TypeId to the angle enumeration, which is the subject id the angle member resolvers
      ' declare.
      r.TypeId = OfficeMsoCalloutAngleTypeType.Id
      ' Records the typed Result on the accessor and flags it resolved before returning it.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutDropBottom, the first of five members under the drop-type
''' enumeration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutDropBottomResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' One action registered, with ImageKey, as for every member resolver.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutDropBottom"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  ''' <summary>
  ''' Subject switches to OfficeMsoCalloutDropTypeType.Id, so these five drop members hang off
  ''' MsoCalloutDropTypeResolver rather than the angle type.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutDropTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' "office.msocalloutdroptype" + "." + "msocalloutdropbottom" forms this id.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutdroptype.msocalloutdropbottom"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The drop-type subject and integer result here mirror SubjectTypeIds and ResultTypeIds
      ' above.
      MyBase.New("noparam", attributes, OfficeMsoCalloutDropTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Accepts the parameterless form only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns 4. msoCalloutFour also returns 4, but from a different subject type.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(4)
      ' Result stored, resolved set, stored object returned.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutDropCenter.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutDropCenterResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers its single ImageKey-tagged action.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutDropCenter"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutDropTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Drop prefix plus "msocalloutdropcenter".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutdroptype.msocalloutdropcenter"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutDropCenter.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutDropTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Zero params gives True, and any parameters give False.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Yields the integer 3, the same number msoCalloutThree yields under the callout type.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(3)
      ' Same store, flag and return sequence as every other action in this file.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutDropCustom.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutDropCustomResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Single action, ImageKey attribute.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutDropCustom"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutDropTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Drop prefix plus "msocalloutdropcustom".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutdroptype.msocalloutdropcustom"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutDropCustom.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutDropTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Matches only when the accessor has no params.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns 1, a value shared with msoCalloutAngleAutomatic and msoCalloutOne.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(1)
      ' Publishes the result through the accessor and returns that same object.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutDropMixed.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutDropMixedResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' One action, registered with ImageKey.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutDropMixed"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutDropTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Drop prefix plus "msocalloutdropmixed".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutdroptype.msocalloutdropmixed"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutDropMixed.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutDropTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Parameterless form only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns -2, the same number as the angle and callout Mixed members.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(-2)
      ' Stores the result, marks it resolved and returns it.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutDropTop, the last drop member.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutDropTopResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers the lone action with ImageKey.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutDropTop"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutDropTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Drop prefix plus "msocalloutdroptop".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutdroptype.msocalloutdroptop"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutDropTop.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutDropTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' True only for zero params.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Yields the integer 2. The five drop members return 4, 3, 1, -2 and 2 in file order.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(2)
      ' Result placed on the accessor, flagged resolved and returned.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Type resolver for MsoCalloutDropType. It turns an OfficeType subject into the drop enumeration
''' that the five members above accept.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoCalloutDropTypeResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Uses ResolverActionAttributes.None, like the other two type resolvers.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.None)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoCalloutDropType"
    End Get
  End Property

  ''' <summary>
  ''' This result id must stay equal to the SubjectTypeIds of the five drop members for them to
  ''' chain from it.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMsoCalloutDropTypeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  ''' <summary>
  ''' This id is the prefix shared by every msoCalloutDrop member Id.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocalloutdroptype"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' Key "msocalloutdroptype" mirrors the Id's last segment.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msocalloutdroptype"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' Subject OfficeType.Id, result the drop enumeration, matching the properties above.
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCalloutDropTypeType.Id)
    End Sub

    ''' <summary>
    ''' Bare name only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' A Result with no value, only the drop enumeration's TypeId.
      Dim r = New Result()
      r.TypeId = OfficeMsoCalloutDropTypeType.Id
      ' Stores the typed Result, sets resolved and returns it.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutFour, the first of five members under the plain callout-type
''' enumeration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutFourResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers one ImageKey action.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutFour"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  ''' <summary>
  ''' Subject OfficeMsoCalloutTypeType.Id, produced by MsoCalloutTypeResolver at the end of the
  ''' file.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Prefix "office.msocallouttype" plus "msocalloutfour".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocallouttype.msocalloutfour"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutFour.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Declines any accessor with params.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns 4.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(4)
      ' Result stored on the accessor, resolved set, same object returned.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutMixed under the callout type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutMixedResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Single ImageKey action.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutMixed"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Callout prefix plus "msocalloutmixed".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocallouttype.msocalloutmixed"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutMixed.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Zero params only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns -2, matching the other two Mixed members.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(-2)
      ' Store, flag, return.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutOne.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutOneResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' One action with ImageKey.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutOne"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Callout prefix plus "msocalloutone".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocallouttype.msocalloutone"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutOne.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Bare name only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns 1.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(1)
      ' Records the result and its resolved state on the accessor.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutThree.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutThreeResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Single ImageKey action.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutThree"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Callout prefix plus "msocalloutthree".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocallouttype.msocalloutthree"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutThree.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Accepts zero params only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns 3.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(3)
      ' Stores, flags and returns the result.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Member resolver for msoCalloutTwo. Counting numbers here map One to 1, Two to 2, Three to 3 and
''' Four to 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCalloutTwoResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Single ImageKey action.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.ImageKey)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoCalloutTwo"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoCalloutTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Callout prefix plus "msocallouttwo".
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocallouttype.msocallouttwo"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Action for msoCalloutTwo.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeMsoCalloutTypeType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Parameterless form only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Returns 2.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim r = IntegerType.Result(2)
      ' Result stored on the accessor, resolved set, stored object returned.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class

''' <summary>
''' Type resolver for MsoCalloutType. From an OfficeType subject it produces the enumeration that
''' msoCalloutOne through msoCalloutFour and msoCalloutMixed accept.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoCalloutTypeResolver

  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Attribute None, as for the other type resolvers.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim r As action_noparam = New action_noparam(ResolverActionAttributes.None)
    Me._actions.Add(r)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoCalloutType"
    End Get
  End Property

  ''' <summary>
  ''' This result id equals the SubjectTypeIds of the five callout members, which links them to this
  ''' type.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMsoCalloutTypeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  ''' <summary>
  ''' Prefix for each msoCallout member Id in the last group.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msocallouttype"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' Key "msocallouttype" echoes the last segment of the Id.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msocallouttype"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' OfficeType.Id in, callout enumeration out, the same ids as the properties above.
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCalloutTypeType.Id)
    End Sub

    ''' <summary>
    ''' Bare MsoCalloutType only.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Builds a valueless Result identified only by the callout enumeration's TypeId.
      Dim r = New Result()
      r.TypeId = OfficeMsoCalloutTypeType.Id
      ' Places it on the accessor, marks it resolved and returns it.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function


  End Class


End Class
