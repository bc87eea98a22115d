' Sixteen resolvers expose the named auto-shape constants to the script engine, each turning a
' reference that has no arguments into one fixed integer. Every class has the same shape:
' initializeMetadata registers a single nested action_noparam, the metadata properties declare an
' OfficeMsoAutoShapeTypeType subject and an IntegerType result, and the action's CanHandle and
' Execute do the work. Execute writes an IntegerType result onto the ElementAccessor and marks it
' resolved, so the accessor is the state through which the value reaches the caller. The classes
' share no state with each other. They differ only in their Name, their Id string and the integer
' that Execute returns.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that gathers IElementResolver exports can find it without any explicit
''' registration; every class below carries the same attribute for the same reason.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeQuadArrowCalloutResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Adds exactly one action, with every ResolverActionAttributes flag set. The unqualified name
  ''' action_noparam binds to the nested class declared inside this same resolver, so each resolver
  ''' in the file builds its own action even though all of the nested classes share that name.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' The script-facing name keeps its mixed casing, while the Id below is
  ''' "office.msoautoshapetype." followed by the same text in lower case; for example,
  ''' msoShapeQuadArrowCallout becomes office.msoautoshapetype.msoshapequadarrowcallout. Keep the
  ''' two in step when renaming.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeQuadArrowCallout"
    End Get
  End Property

  ''' <summary>
  ''' The result type id is IntegerType.Id, which is the same id the nested action passes to its
  ''' base constructor as its second type id, so both report an integer result.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  ''' <summary>
  ''' The subject is the auto-shape type, which ties this constant to OfficeMsoAutoShapeTypeType;
  ''' the action's constructor passes the same id, and the two must change together.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' The Shared Id lets other code refer to this resolver's type string without an instance, and
  ''' the TypeId override returns it, so the instance and static views always agree.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshapequadarrowcallout"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' Each resolver in this file returns the same "constant" image key.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' The single action this resolver registers. It takes no parameters and yields the fixed value
  ''' 59.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    ''' <summary>
    ''' Passes the action name "noparam" and the caller's attributes to the base class, together
    ''' with the subject and result type ids that match the outer class's SubjectTypeIds and
    ''' ResultTypeIds.
    ''' </summary>
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Accepts the reference only when the accessor reports zero parameters; resolver, scope and
    ''' context play no part in the decision.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' A reference with any arguments gets False, so this action never claims a call it cannot
      ' evaluate.
      If accessor.has0Params Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Ignores resolver, scope and context entirely: the value is a constant, so nothing in the
    ''' environment can change it.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Builds the integer result 59 through IntegerType.Result, so the value carries the integer
      ' type declared in ResultTypeIds.
      Dim _result As Result = IntegerType.Result(59)
      ' The result is stored on the accessor before the resolved flag is set, so the flag is
      ' raised only once a value is in place.
      accessor.result = _result
      accessor.resolved = True
      ' Returns whatever the accessor's result property yields after the assignment, so callers
      ' that read the return value and callers that read the accessor see the same object.
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' Exported like the class above. Its only differences from that class are the name
''' msoShapeQuadArrow and the constant 39.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeQuadArrowResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers this class's own nested action_noparam with every attribute flag set; this is the
  ''' only action the resolver offers.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Traced to its Id below: msoShapeQuadArrow is lowercased to msoshapequadarrow and prefixed,
  ''' giving office.msoautoshapetype.msoshapequadarrow.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeQuadArrow"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  ''' <summary>
  ''' The Id differs from the callout variant above only by its missing "callout" suffix, so the two
  ''' names must stay exactly as written to remain distinct.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshapequadarrow"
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
  ''' Handles only the parameterless form and returns 39.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' True only when there are no arguments, as in every action in this file.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The fixed value 39 is wrapped as an IntegerType result; it is stored on the accessor and
      ' flagged as resolved before it is returned.
      Dim _result As Result = IntegerType.Result(39)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRectangle whose parameterless form evaluates to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRectangleResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers one action, the nested action_noparam belonging to this class.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Gives the Id office.msoautoshapetype.msoshaperectangle once it is lowercased and prefixed.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRectangle"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperectangle"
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
  ''' This nested action is the only place the value 1 appears, so changing the constant means
  ''' editing Execute alone.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Rejects any reference that carries arguments.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Produces the integer 1; as elsewhere, the result is set on the accessor before resolved is
      ' set.
      Dim _result As Result = IntegerType.Result(1)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRectangularCallout with the constant 105.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRectangularCalloutResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers the single parameterless action that is nested in this class.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Lowercased and prefixed, this gives office.msoautoshapetype.msoshaperectangularcallout,
  ''' matching the shared Id below.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRectangularCallout"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperectangularcallout"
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
  ''' The action that carries this resolver's value of 105.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only a call with zero parameters is accepted.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Wraps 105 as an IntegerType result. The accessor becomes the holder of the value and is
      ' marked resolved.
      Dim _result As Result = IntegerType.Result(105)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRegularPentagon that returns 12.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRegularPentagonResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Adds this class's own action_noparam, which is its only action.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Its Id is office.msoautoshapetype.msoshaperegularpentagon, the same text lowercased under the
  ''' common prefix.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRegularPentagon"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperegularpentagon"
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
  ''' Parameterless action that yields 12.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Accepts only the form without arguments.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The constant 12 becomes the accessor's result, and the resolved flag follows it.
      Dim _result As Result = IntegerType.Result(12)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRightArrowCallout; its constant is 53.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRightArrowCalloutResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers the one nested action of this resolver.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Its Id below is office.msoautoshapetype.msoshaperightarrowcallout, the lowercased name with
  ''' the common prefix.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRightArrowCallout"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperightarrowcallout"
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
  ''' Parameterless action that returns 53.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Arguments make this return False.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Stores 53 as an integer result on the accessor, marks it resolved, then returns the stored
      ' value.
      Dim _result As Result = IntegerType.Result(53)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRightArrow; its constant is 33.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRightArrowResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' One action is registered: the nested action_noparam of this class.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' This differs from the callout name above only by the missing suffix, and its Id is
  ''' office.msoautoshapetype.msoshaperightarrow.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRightArrow"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperightarrow"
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
  ''' The parameterless action that holds the value 33.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The same zero-parameter check as every other action here.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Yields 33 through IntegerType.Result; the accessor receives the value and the resolved
      ' flag in that order.
      Dim _result As Result = IntegerType.Result(33)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRightBrace that returns 32.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRightBraceResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers only this class's nested action.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Lowercased and prefixed, this becomes office.msoautoshapetype.msoshaperightbrace.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRightBrace"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperightbrace"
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
  ''' Parameterless action for the value 32.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Accepts only references that have no arguments.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The fixed value 32 is set as the accessor result, which is then marked resolved.
      Dim _result As Result = IntegerType.Result(32)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRightBracket with the constant 30.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRightBracketResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Adds the single nested action_noparam with every attribute flag set.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' This becomes office.msoautoshapetype.msoshaperightbracket, which is kept apart from the brace
  ''' Id above only by its final word.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRightBracket"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperightbracket"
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
  ''' Parameterless action that returns 30.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' False whenever any argument is present.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Produces the integer 30 and records it on the accessor before flagging resolution.
      Dim _result As Result = IntegerType.Result(30)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRightTriangle; its constant is 8.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRightTriangleResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers this resolver's only action.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Its Id is office.msoautoshapetype.msoshaperighttriangle.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRightTriangle"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperighttriangle"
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
  ''' Parameterless action for the value 8.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The parameter check matches the rest of the file: zero arguments or nothing.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Wraps 8 as an IntegerType result, which is stored on the accessor and marked resolved.
      Dim _result As Result = IntegerType.Result(8)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRound1Rectangle that returns 151.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRound1RectangleResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers the single action nested in this class.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' The digit survives lowercasing, so the Id is office.msoautoshapetype.msoshaperound1rectangle.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRound1Rectangle"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperound1rectangle"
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
  ''' Parameterless action that holds 151.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Accepts only the zero-argument form.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Sets 151 as the accessor result, then raises the resolved flag.
      Dim _result As Result = IntegerType.Result(151)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRound2DiagRectangle; its constant is 153.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRound2DiagRectangleResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Adds this class's own nested action, which is the only one it has.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Lowercased under the common prefix, this gives
  ''' office.msoautoshapetype.msoshaperound2diagrectangle.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRound2DiagRectangle"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperound2diagrectangle"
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
  ''' Parameterless action that returns 153.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' No arguments means True; any arguments mean False.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The integer 153 is stored on the accessor and marked resolved before it is returned.
      Dim _result As Result = IntegerType.Result(153)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRound2SameRectangle with the constant 152.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRound2SameRectangleResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers the one parameterless action of this resolver.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Its Id, office.msoautoshapetype.msoshaperound2samerectangle, differs from the Diag variant
  ''' above only in its middle word.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRound2SameRectangle"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperound2samerectangle"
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
  ''' Parameterless action for the value 152.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only a reference without arguments is accepted.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Wraps 152 as the accessor's integer result and flags it as resolved.
      Dim _result As Result = IntegerType.Result(152)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRoundedRectangle that returns 5.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRoundedRectangleResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers the nested action_noparam of this class.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Its Id is office.msoautoshapetype.msoshaperoundedrectangle, lowercased under the shared
  ''' prefix.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRoundedRectangle"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperoundedrectangle"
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
  ''' Parameterless action that yields 5.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The usual zero-parameter gate.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Produces 5 as an IntegerType result on the accessor, and resolved is set after it.
      Dim _result As Result = IntegerType.Result(5)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeRoundedRectangularCallout; its constant is 106.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeRoundedRectangularCalloutResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Adds the single action nested in this resolver.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Lowercased and prefixed, this gives office.msoautoshapetype.msoshaperoundedrectangularcallout.
  ''' It is the longest Id in the file, and it is kept apart from msoshaperectangularcallout only by
  ''' its "rounded" prefix.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeRoundedRectangularCallout"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshaperoundedrectangularcallout"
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
  ''' Parameterless action that holds 106.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Returns False as soon as any argument is supplied.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Records 106 as the accessor result, then marks the accessor resolved.
      Dim _result As Result = IntegerType.Result(106)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class

''' <summary>
''' An exported resolver for msoShapeSmileyFace that returns 17.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShapeSmileyFaceResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registers this class's only action, its own nested action_noparam.
  ''' </summary>
  Protected Overrides Sub initializeMetadata()
    _actions.Add(New action_noparam(Global.cyrevan.script.common.ResolverActionAttributes.All))
  End Sub

  ''' <summary>
  ''' Its Id below is office.msoautoshapetype.msoshapesmileyface.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoShapeSmileyFace"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return Global.cyrevan.script.common.IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoAutoShapeTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoautoshapetype.msoshapesmileyface"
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
  ''' Parameterless action for the value 17.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes,
          OfficeMsoAutoShapeTypeType.Id,
          IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only the zero-argument form is handled.
      If accessor.has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                      ByVal scope As Scope,
                                      ByVal context As Global.cyrevan.script.common.ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Wraps 17 as an IntegerType result; the accessor stores it and is marked resolved before
      ' the value is returned.
      Dim _result As Result = IntegerType.Result(17)
      accessor.result = _result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
