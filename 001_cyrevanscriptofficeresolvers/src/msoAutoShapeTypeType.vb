' Exposes sixteen fixed integer constants to the script engine, with one resolver class per
' constant. Each class is exported through MEF as an IElementResolver, so a composition container
' can discover it by its Export attribute. In InitializeMetadata, every resolver builds a single
' nested action that accepts an accessor with no parameters. That action's Execute writes the
' resolver's constant into accessor.result and sets accessor.resolved. The classes share no state,
' and each differs from the others only in its constant, its Name and its Id string. Within a
' class, the subject and result type ids passed to the action match SubjectTypeIds and
' ResultTypeIds, and TypeId returns the shared Id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the script name msoShapeFlowchartStoredData to the integer 83. MEF needs a
''' parameterless constructor to create the part when no importing constructor is marked, and the
''' empty Sub New below supplies it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeFlowchartStoredDataResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' This is the only action this resolver offers. It is nested, so the identically named
    ''' action_noparam classes in the other resolvers of this file do not collide.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the action key "noparam", the caller's attributes, the subject type id and
            ' the result type id to the base. The last two repeat the outer class's SubjectTypeIds
            ' and ResultTypeIds, so changing one without the other would make the action's
            ' declared types disagree with the resolver's.
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the call only when the accessor reports zero parameters. Since this class
            ' registers no other action, an accessor carrying parameters finds nothing here to
            ' handle it.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Builds the integer result from the constant 83. The value is fixed, so every call
            ' yields the same number whatever the scope or context.
            Dim result = IntegerType.Result(83)
            accessor.result = result
            ' Sets resolved only after result has been filled, so any reader that checks resolved
            ' finds the value already in place. The return value is the same stored object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Creates the one action with IgnoreTrailingParams and adds it to the inherited _actions
        ' list. This class adds exactly one action per call.
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the name scripts use for the constant. It keeps mixed case, while Id below
            ' is the lower-case dotted form.
            Return "msoShapeFlowchartStoredData"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shared, so the identifier can be read without an instance. It is the lower-cased
            ' Name under the prefix office.msoautoshapetype.
            Return "office.msoautoshapetype.msoshapeflowchartstoreddata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so the instance identifier and the static one cannot drift
            ' apart.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every resolver in this file reports the image key "constant".
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Maps msoShapeFlowchartSummingJunction to 77. Apart from that number, its Name and its Id, it
''' repeats the pattern of the resolver above.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeFlowchartSummingJunctionResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the sole gate, so an accessor carrying one or more parameters is
            ' refused here.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, a zero-parameter accessor leaves Execute with accessor.result holding
            ' IntegerType.Result(77) and accessor.resolved set to True.
            Dim result = IntegerType.Result(77)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' IgnoreTrailingParams is the only attribute passed, as in every other resolver in the
        ' file.
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartSummingJunction"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This is the lower-case form of Name under the office.msoautoshapetype prefix. Keep
            ' the two in step when renaming.
            Return "office.msoautoshapetype.msoshapeflowchartsummingjunction"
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
End Class

''' <summary>
''' Resolver for msoShapeFlowchartTerminator, whose action yields 69.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeFlowchartTerminatorResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject type is OfficeMsoAutoShapeTypeType.Id and the result type is
            ' IntegerType.Id. These are the same pair returned by SubjectTypeIds and ResultTypeIds
            ' further down.
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The constant 69 is written directly in the action rather than stored on the
            ' resolver, so changing the value means editing this line alone.
            Dim result = IntegerType.Result(69)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Each run of InitializeMetadata adds this action to _actions once.
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartTerminator"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartterminator"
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
End Class

''' <summary>
''' Resolves msoShapeFoldedCorner to 16.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeFoldedCornerResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' With zero parameters this returns True; with any parameters it returns False and
            ' Execute is not reached through this action.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: Execute sets accessor.result to IntegerType.Result(16), sets
            ' accessor.resolved to True, and returns that same result.
            Dim result = IntegerType.Result(16)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts use this Name. It differs from Id only in case and in the dotted prefix.
            Return "msoShapeFoldedCorner"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapefoldedcorner"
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
End Class

''' <summary>
''' Resolves msoShapeFrame to 158.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeFrameResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 158 is the value this resolver hands back on every call that reaches Execute.
            Dim result = IntegerType.Result(158)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so CanHandle decides on its own whether this resolver can
        ' answer.
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFrame"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased msoShapeFrame under the shared prefix.
            Return "office.msoautoshapetype.msoshapeframe"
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
End Class

''' <summary>
''' Resolves msoShapeFunnel to 174.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeFunnelResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A fixed 174, independent of resolver, scope and context, none of which Execute
            ' reads.
            Dim result = IntegerType.Result(174)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        ' The action list ends up with this single noparam entry from this class.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFunnel"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Keep this string in step with Name, since TypeId exposes it per instance.
            Return "office.msoautoshapetype.msoshapefunnel"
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
End Class

''' <summary>
''' Resolves msoShapeGear6 to 172.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeGear6Resolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The accessor must carry no parameters for this action to apply.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 172. The neighbouring msoShapeGear9 resolver returns 173, so these two lines
            ' are easy to swap by mistake.
            Dim result = IntegerType.Result(172)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeGear6"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The digit in the Name survives lower-casing unchanged here.
            Return "office.msoautoshapetype.msoshapegear6"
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
End Class

''' <summary>
''' Resolves msoShapeGear9 to 173.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeGear9Resolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The result and the resolved flag are both written before returning, as in every
            ' resolver here.
            Dim result = IntegerType.Result(173)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeGear9"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Differs from the Gear6 Id only in the final digit.
            Return "office.msoautoshapetype.msoshapegear9"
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
End Class

''' <summary>
''' Resolves msoShapeHalfFrame to 159.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeHalfFrameResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, Execute stores IntegerType.Result(159) and returns it. The Frame
            ' resolver above uses 158.
            Dim result = IntegerType.Result(159)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        ' The action is built with IgnoreTrailingParams, the same attribute every resolver in this
        ' file uses.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeHalfFrame"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased Name under the common office.msoautoshapetype prefix.
            Return "office.msoautoshapetype.msoshapehalfframe"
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
End Class

''' <summary>
''' Resolves msoShapeHeart to 21.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeHeartResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only accepted shape of call.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed result of 21, written to the accessor below before resolved is set.
            Dim result = IntegerType.Result(21)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeHeart"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shared identifier that TypeId returns for each instance.
            Return "office.msoautoshapetype.msoshapeheart"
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
End Class

''' <summary>
''' Resolves msoShapeHeptagon to 145.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeHeptagonResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 145 on every call that CanHandle lets through.
            Dim result = IntegerType.Result(145)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        ' Appends the sole action to the inherited list.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeHeptagon"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Heptagon and Hexagon Ids differ, so each constant is addressed separately.
            Return "office.msoautoshapetype.msoshapeheptagon"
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
End Class

''' <summary>
''' Resolves msoShapeHexagon to 10.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeHexagonResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 10. Note that the Heptagon resolver just above uses 145, so neighbouring
            ' names do not imply neighbouring numbers.
            Dim result = IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeHexagon"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Matches the subject type id given to the action's base constructor.
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapehexagon"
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
End Class

''' <summary>
''' Resolves msoShapeHorizontalScroll to 102.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeHorizontalScrollResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The constant 102 becomes accessor.result, and the same object is returned.
            Dim result = IntegerType.Result(102)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeHorizontalScroll"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Matches the result type id given to the action's base constructor.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapehorizontalscroll"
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
End Class

''' <summary>
''' Resolves msoShapeIsoscelesTriangle to 7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeIsoscelesTriangleResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor with parameters is declined, leaving this resolver without a match for
            ' that call.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed result of 7 for every zero-parameter access.
            Dim result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeIsoscelesTriangle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeisoscelestriangle"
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
End Class

''' <summary>
''' Resolves msoShapeLeftArrowCallout to 54.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeLeftArrowCalloutResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 54, unrelated by position to the LeftArrow resolver's 34 below.
            Dim result = IntegerType.Result(54)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The LeftArrow resolver's Name is a prefix of this one, but the two are distinct
            ' strings with distinct Ids.
            Return "msoShapeLeftArrowCallout"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeleftarrowcallout"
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
End Class

''' <summary>
''' Resolves msoShapeLeftArrow to 34.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeLeftArrowResolver
    Inherits AbstractOfficeResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' As in each class here, only a zero-parameter accessor is handled.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: Execute stores IntegerType.Result(34) in accessor.result, sets
            ' accessor.resolved to True, and returns that same value.
            Dim result = IntegerType.Result(34)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.IgnoreTrailingParams)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeLeftArrow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shorter than the LeftArrowCallout Id but otherwise sharing its prefix, so any lookup
            ' by Id must compare the whole string.
            Return "office.msoautoshapetype.msoshapeleftarrow"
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
End Class
