' Script-engine resolvers for Excel enumeration members and for the enumeration types they belong
' to, each exported to a MEF container under the IElementResolver contract. Every class registers
' exactly one nested action_noparam in InitializeMetadata. That action's CanHandle accepts an
' access only when it carries no parameters, and its Execute stores a Result in the accessor,
' marks it resolved and returns it. Member resolvers take an enumeration type id as subject and
' yield a fixed integer. The two type resolvers take ExcelType.Id as subject and yield a fresh
' Result tagged only with the enumeration type id, so the classes share no state and are linked
' purely by matching id strings.
Option Explicit On

Imports cyrevan.script.common


#Region "xlRgbColor"

''' <summary>
''' Provides xlrgbcolor realizeds
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class rgbTealResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Registers the single action this resolver offers. It is built with
      ''' ResolverActionAttributes.Value, as in every member resolver in this file, whereas the two
      ''' type resolvers pass ResolverActionAttributes.None.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
    Dim resolverAction As rgbTealResolver.action_noparam
    resolverAction = New rgbTealResolver.action_noparam(ResolverActionAttributes.Value)
    _actions.Add(resolverAction)
  End Sub

      ''' <summary>
      ''' Mixed-case name whose lowercased form is the last segment of Id, so "rgbTeal" pairs with
      ''' "excel.xlrgbcolor.rgbteal"; keep the two in step when renaming.
      ''' </summary>
      Public Overrides ReadOnly Property Name As String
          Get
              Return "rgbTeal"
          End Get
      End Property

      ''' <summary>
      ''' Integer result type, matching Execute, which builds its value through
      ''' Common.IntegerType.Result; the action's base constructor also receives
      ''' Common.IntegerType.Id as its result type.
      ''' </summary>
      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

  ''' <summary>
  ''' The subject is ExcelXlRgbColorType.Id, the same id XlRgbColorResolver reports as its
  ''' ResultTypeIds, which is the only link between this constant and that type resolver.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlRgbColorType.Id
    End Get
  End Property

  ''' <summary>
  ''' Shared so the id can be read without an instance; it is the XlRgbColorResolver Id
  ''' "excel.xlrgbcolor", then a dot, then the lowercased Name.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.xlrgbcolor.rgbteal"
    End Get
  End Property

  ''' <summary>
  ''' Delegates to the shared Id, so the instance id and the shared id cannot drift apart.
  ''' </summary>
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' Every member resolver in this file returns "constant" here, while the two type resolvers
  ''' return their own lowercased type name instead.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' Nested action that does the work for this resolver. The same nested name exists in every
  ''' resolver in the file, and InitializeMetadata qualifies it with the enclosing class so the
  ''' right one is chosen.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    ''' <summary>
    ''' The attributes come from InitializeMetadata; the third and fourth base arguments match this
    ''' resolver's SubjectTypeIds and ResultTypeIds, so a change to either property must be repeated
    ''' here.
    ''' </summary>
    Public Sub New(attributes As ResolverActionAttributes)
      ' The "noparam" label agrees with the test in CanHandle, which accepts only accesses with
      ' zero parameters.
      MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Returns True only when the accessor reports zero parameters; an access carrying one or more
    ''' parameters gets False. The resolver, scope and context arguments are never consulted.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True

      Return False
    End Function

    ''' <summary>
    ''' Produces the same value on every call. It neither re-checks CanHandle nor reads any
    ''' parameter, so the outcome depends on nothing passed in except the accessor it writes to.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Fixed integer literal for this member, handed to Common.IntegerType.Result without any
      ' conversion or arithmetic.
      Dim result As Result = Common.IntegerType.Result(8421376)

      ' The result is written before resolved is set, so whenever resolved reads True the accessor
      ' already holds the value.
      accessor.result = result
      accessor.resolved = True

      ' Returns the value read back from accessor.result, so the caller gets the same object both
      ' from the return value and from the accessor.
      Return accessor.result
    End Function

  End Class

End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbThistleResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Same one-action registration as the other member resolvers, using
      ''' ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbThistleResolver.action_noparam
          resolverAction = New rgbThistleResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased, this gives the final segment "rgbthistle" of the Id below.
              Return "rgbThistle"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              ' Shares its subject id with every other rgb member resolver, so only Name and Id
              ' tell these classes apart when looked up by subject.
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Built as "excel.xlrgbcolor" plus "." plus the lowercased Name "rgbthistle".
              Return "excel.xlrgbcolor.rgbthistle"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Subject and result ids mirror SubjectTypeIds and ResultTypeIds of
              ' rgbThistleResolver.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Accepts only a parameterless access; any parameter count other than zero yields
              ' False.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          ''' <summary>
          ''' Writes the constant into the accessor and flags it resolved without reading scope,
          ''' context or parameters.
          ''' </summary>
          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' The literal 14204888 is the only line that differs in behaviour from the
              ' neighbouring rgb resolvers.
              Dim result As Result = Common.IntegerType.Result(14204888)

              ' Stored before resolved is set, keeping the accessor consistent for anyone who
              ' checks the flag.
              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbTomatoResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Registers one action with ResolverActionAttributes.Value, identical in shape to the other
      ''' member resolvers.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbTomatoResolver.action_noparam
          resolverAction = New rgbTomatoResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' The lowercased form "rgbtomato" must remain the last segment of the Id below.
              Return "rgbTomato"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              ' Same subject id as the other rgb constants, the id that XlRgbColorResolver reports
              ' as its result type.
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Formed from the XlRgbColorResolver Id "excel.xlrgbcolor" and the lowercased Name.
              Return "excel.xlrgbcolor.rgbtomato"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' The two type ids here repeat SubjectTypeIds and ResultTypeIds of rgbTomatoResolver
              ' and must stay equal to them.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Zero parameters is the sole condition for this action to apply.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          ''' <summary>
          ''' Execute gives the same value for every call, whatever the scope or context.
          ''' </summary>
          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 4678655 passed straight to Common.IntegerType.Result.
              Dim result As Result = Common.IntegerType.Result(4678655)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbTurquoiseResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' One action, built with ResolverActionAttributes.Value like every member resolver here.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbTurquoiseResolver.action_noparam
          resolverAction = New rgbTurquoiseResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' "rgbTurquoise" lowercased is "rgbturquoise", the tail of the Id below.
              Return "rgbTurquoise"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Composite id: type prefix "excel.xlrgbcolor" followed by the lowercased member
              ' name.
              Return "excel.xlrgbcolor.rgbturquoise"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Subject ExcelXlRgbColorType.Id and result Common.IntegerType.Id, in the same order
              ' as every member action in this file.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Only an access with no parameters is handled.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 13688896 for this member; no computation happens in Execute.
              Dim result As Result = Common.IntegerType.Result(13688896)

              accessor.result = result
              ' Set only after accessor.result is assigned, so the flag never marks an accessor
              ' that still lacks its value.
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbVioletResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Single action with ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbVioletResolver.action_noparam
          resolverAction = New rgbVioletResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Its lowercased form "rgbviolet" ends the Id below.
              Return "rgbViolet"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Type prefix "excel.xlrgbcolor", a dot, then "rgbviolet".
              Return "excel.xlrgbcolor.rgbviolet"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Type ids mirror the enclosing resolver's subject and result properties.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Parameterless accesses only; any parameter makes CanHandle return False.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 15631086 for this member.
              Dim result As Result = Common.IntegerType.Result(15631086)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbWheatResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Registers the one action, with ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbWheatResolver.action_noparam
          resolverAction = New rgbWheatResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased to "rgbwheat" in the Id below.
              Return "rgbWheat"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Prefix "excel.xlrgbcolor" plus the lowercased Name.
              Return "excel.xlrgbcolor.rgbwheat"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' The subject and result ids match SubjectTypeIds and ResultTypeIds above.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Accepts zero-parameter accesses only.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 11788021 for this member; the value depends on nothing passed in.
              Dim result As Result = Common.IntegerType.Result(11788021)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbWhiteResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' One action with ResolverActionAttributes.Value, the same pattern as the other members.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbWhiteResolver.action_noparam
          resolverAction = New rgbWhiteResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' "rgbWhite" lowercased is "rgbwhite", which is also the start of the rgbWhiteSmoke
              ' Id segment "rgbwhitesmoke".
              Return "rgbWhite"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' This id is a prefix of "excel.xlrgbcolor.rgbwhitesmoke"; the two differ only by
              ' the trailing "smoke", so they are distinct only as whole strings.
              Return "excel.xlrgbcolor.rgbwhite"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Subject and result ids repeat those declared by rgbWhiteResolver.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Zero parameters required; otherwise False.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 16777215 for this member, the largest literal used in this file.
              Dim result As Result = Common.IntegerType.Result(16777215)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbWhiteSmokeResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Single action registered with ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbWhiteSmokeResolver.action_noparam
          resolverAction = New rgbWhiteSmokeResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "rgbwhitesmoke" for the Id below.
              Return "rgbWhiteSmoke"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Begins with the whole rgbWhiteResolver Id and adds "smoke", so the two must be
              ' compared in full to be told apart.
              Return "excel.xlrgbcolor.rgbwhitesmoke"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Mirrors this resolver's subject and result type ids.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Handles parameterless accesses only.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 16119285 for this member.
              Dim result As Result = Common.IntegerType.Result(16119285)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbYellowGreenResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' One action, ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbYellowGreenResolver.action_noparam
          resolverAction = New rgbYellowGreenResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "rgbyellowgreen"; its start "rgbyellow" is the whole final segment
              ' of the rgbYellowResolver Id.
              Return "rgbYellowGreen"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' The rgbYellowResolver Id "excel.xlrgbcolor.rgbyellow" is a prefix of this id, so
              ' they differ only by the trailing "green".
              Return "excel.xlrgbcolor.rgbyellowgreen"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Subject and result ids match SubjectTypeIds and ResultTypeIds above.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Zero parameters is the only accepted case.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 3329434 for this member.
              Dim result As Result = Common.IntegerType.Result(3329434)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class rgbYellowResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Single action with ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As rgbYellowResolver.action_noparam
          resolverAction = New rgbYellowResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "rgbyellow", the final segment of the Id below.
              Return "rgbYellow"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Prefix of the rgbYellowGreen id; the two are distinct only as whole strings.
              Return "excel.xlrgbcolor.rgbyellow"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' The type ids repeat those of rgbYellowResolver.
              MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Accepts only a parameterless access.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 65535 for this member.
              Dim result As Result = Common.IntegerType.Result(65535)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrgbcolor realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class XlRgbColorResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' The type resolver passes ResolverActionAttributes.None, unlike the member resolvers in
      ''' this file, which all pass Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As XlRgbColorResolver.action_noparam
          resolverAction = New XlRgbColorResolver.action_noparam(ResolverActionAttributes.None)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' "XlRgbColor" lowercased is "xlrgbcolor", which appears both in Id and in
              ' ImageKeys.
              Return "XlRgbColor"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              ' This result type is the subject id of every rgb member resolver above, so a value
              ' produced here has the type those constants are declared against.
              Return ExcelXlRgbColorType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              ' The subject is ExcelType.Id rather than an enumeration id, so this resolver sits
              ' one level above the member resolvers.
              Return ExcelType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' The id "excel.xlrgbcolor" is the prefix of every rgb member Id in this region.
              Return "excel.xlrgbcolor"
          End Get
      End Property

      Public Overrides ReadOnly Property TypeId As String
          Get
              Return Id
          End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys As String
          Get
              ' Returns the lowercased type name, whereas the members it groups return "constant".
              Return "xlrgbcolor"
          End Get
      End Property

      Public Class action_noparam
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              ' The type ids are ExcelType.Id as subject and ExcelXlRgbColorType.Id as result,
              ' matching this resolver's own properties and differing from the member actions,
              ' which use the enumeration id as subject.
              MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlRgbColorType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Like the members, the type name is accepted only without parameters.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          ''' <summary>
          ''' Produces a typed Result carrying no value, built anew on each call.
          ''' </summary>
          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' A new Result per call, so callers do not receive a shared instance from this
              ' method.
              Dim result As Result = New Result()
              ' Only TypeId is assigned; this id equals the SubjectTypeIds of each rgb member
              ' resolver above.
              result.TypeId = ExcelXlRgbColorType.Id

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

#End Region

#Region "xlRobustConnect"

  ''' <summary>
  ''' Provides xlrobustconnect realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class xlAlwaysResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' One action with ResolverActionAttributes.Value, the member-resolver pattern.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As xlAlwaysResolver.action_noparam
          resolverAction = New xlAlwaysResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "xlalways", the last segment of the Id below.
              Return "xlAlways"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              ' The subject ExcelXlRobustConnectType.Id is the result type reported by
              ' XlRobustConnectResolver.
              Return ExcelXlRobustConnectType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Prefix "excel.xlrobustconnect", a dot, then the lowercased Name.
              Return "excel.xlrobustconnect.xlalways"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Subject ExcelXlRobustConnectType.Id and result Common.IntegerType.Id, mirroring
              ' the properties above.
              MyBase.New("noparam", attributes, ExcelXlRobustConnectType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Parameterless accesses only.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 1 for this member; the three members in this region use 1, 0 and 2, so
              ' none of them share a value.
              Dim result As Result = Common.IntegerType.Result(1)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrobustconnect realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class xlAsRequiredResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Single action with ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As xlAsRequiredResolver.action_noparam
          resolverAction = New xlAsRequiredResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "xlasrequired" in the Id below.
              Return "xlAsRequired"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRobustConnectType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Type prefix "excel.xlrobustconnect" plus the lowercased member name.
              Return "excel.xlrobustconnect.xlasrequired"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Type ids match this resolver's subject and result properties.
              MyBase.New("noparam", attributes, ExcelXlRobustConnectType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Zero parameters is the only accepted case.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 0 for this member, a real value rather than an absence of one: resolved
              ' is still set to True below.
              Dim result As Result = Common.IntegerType.Result(0)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrobustconnect realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class xlNeverResolver
      Inherits AbstractExcelResolver

      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As xlNeverResolver.action_noparam
          resolverAction = New xlNeverResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "xlnever", ending the Id below.
              Return "xlNever"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRobustConnectType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Prefix "excel.xlrobustconnect" followed by "xlnever".
              Return "excel.xlrobustconnect.xlnever"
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

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("noparam", attributes, ExcelXlRobustConnectType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Parameterless accesses only.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 2, the same literal xlAllAtOnceResolver returns; the two are separated
              ' only by their different subject type ids.
              Dim result As Result = Common.IntegerType.Result(2)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlrobustconnect realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class XlRobustConnectResolver
      Inherits AbstractExcelResolver

      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As XlRobustConnectResolver.action_noparam
          ' Type resolver with ResolverActionAttributes.None, the same as XlRgbColorResolver.
          resolverAction = New XlRobustConnectResolver.action_noparam(ResolverActionAttributes.None)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              Return "XlRobustConnect"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              ' This result type is the subject of xlAlways, xlAsRequired and xlNever above.
              Return ExcelXlRobustConnectType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' "excel.xlrobustconnect" is the prefix of each member Id in this region.
              Return "excel.xlrobustconnect"
          End Get
      End Property

      Public Overrides ReadOnly Property TypeId As String
          Get
              Return Id
          End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys As String
          Get
              ' Lowercased type name, as with XlRgbColorResolver.
              Return "xlrobustconnect"
          End Get
      End Property

      Public Class action_noparam
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              ' Subject ExcelType.Id, result ExcelXlRobustConnectType.Id, in the same order as the
              ' resolver's properties.
              MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlRobustConnectType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Accepts the type name only without parameters.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' A fresh Result on every call.
              Dim result As Result = New Result()
              ' Only TypeId is set; it equals the SubjectTypeIds of the three robust-connect
              ' member resolvers.
              result.TypeId = ExcelXlRobustConnectType.Id

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

#End Region

#Region "xlRoutingSlipDelivery"

  ''' <summary>
  ''' Provides xlroutingslipdelivery realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class xlAllAtOnceResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' One action with ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As xlAllAtOnceResolver.action_noparam
          resolverAction = New xlAllAtOnceResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "xlallatonce", the final segment of the Id below.
              Return "xlAllAtOnce"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              ' Subject ExcelXlRoutingSlipDeliveryType.Id, shared with xlOneAfterAnotherResolver.
              Return ExcelXlRoutingSlipDeliveryType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Prefix "excel.xlroutingslipdelivery" followed by the lowercased Name.
              Return "excel.xlroutingslipdelivery.xlallatonce"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' The type ids mirror SubjectTypeIds and ResultTypeIds of xlAllAtOnceResolver.
              MyBase.New("noparam", attributes, ExcelXlRoutingSlipDeliveryType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Parameterless accesses only.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 2; xlNeverResolver returns the same literal under a different subject id.
              Dim result As Result = Common.IntegerType.Result(2)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

  ''' <summary>
  ''' Provides xlroutingslipdelivery realizeds
  ''' </summary>
  <System.ComponentModel.Composition.Export(GetType(IElementResolver))>
  Public Class xlOneAfterAnotherResolver
      Inherits AbstractExcelResolver

      ''' <summary>
      ''' Single action with ResolverActionAttributes.Value.
      ''' </summary>
      Protected Overrides Sub InitializeMetadata()
          Dim resolverAction As xlOneAfterAnotherResolver.action_noparam
          resolverAction = New xlOneAfterAnotherResolver.action_noparam(ResolverActionAttributes.Value)
          _actions.Add(resolverAction)
      End Sub

      Public Overrides ReadOnly Property Name As String
          Get
              ' Lowercased as "xloneafteranother" in the Id below.
              Return "xlOneAfterAnother"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds As String
          Get
              Return ExcelXlRoutingSlipDeliveryType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id As String
          Get
              ' Prefix "excel.xlroutingslipdelivery" plus "xloneafteranother".
              Return "excel.xlroutingslipdelivery.xloneafteranother"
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

          Public Sub New(attributes As ResolverActionAttributes)
              ' Subject and result ids match this resolver's own properties.
              MyBase.New("noparam", attributes, ExcelXlRoutingSlipDeliveryType.Id, Common.IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Accepts only a zero-parameter access.
              If accessor.Has0Params Then Return True

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' Constant 1, the same literal as xlAlwaysResolver; only the subject type id tells
              ' the two apart.
              Dim result As Result = Common.IntegerType.Result(1)

              accessor.result = result
              accessor.resolved = True

              Return accessor.result
          End Function

      End Class

  End Class

#End Region
