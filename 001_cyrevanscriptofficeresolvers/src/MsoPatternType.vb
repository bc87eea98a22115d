' Provides script elements for pattern-type constants: one resolver for the pattern type itself
' and one resolver for each named pattern, each exported through MEF as an IElementResolver. Every
' resolver registers one parameterless action in InitializeMetadata, and that action's CanHandle
' accepts an accessor only when it carries no arguments. The type resolver turns an OfficeType
' subject into an OfficeMsoPatternTypeType result. Each constant resolver takes that pattern type
' as its subject and yields a fixed integer, so resolution runs from office, to pattern type, to
' integer. Each Execute writes its result onto the shared accessor, marks the accessor resolved
' and returns the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' msoPatternNarrowHorizontal
<Export(GetType(IElementResolver))> _
Public Class msoPatternNarrowHorizontalResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the only action this resolver offers. The CARD_POPULATED attribute goes unchanged
    ''' to the action's base constructor, and the action is added to the inherited _actions
    ''' collection.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Keeps the mixed-case spelling of the member. Id below holds the lower-cased form
            ' under the "office.msopatterntype" prefix, so if one is renamed the other must be
            ' changed to match.
            Return "msoPatternNarrowHorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Links this constant to the pattern-type element. The subject id here is the same id that
    ''' MsoPatternTypeResolver declares as its result type, which places this constant one step
    ''' below it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopatterntype.msopatternnarrowhorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every constant resolver in this file returns the key "constant", while the type resolver
    ''' returns "msopatterntype".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    ''' <summary>
    ''' Each resolver nests its own action_noparam, so these are distinct types even though their
    ''' bodies differ only in the integer that Execute returns.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments are the action name "noparam", the attributes, the subject type and the
            ' result type. The last two ids mirror SubjectTypeIds and ResultTypeIds above and must
            ' change together with them.
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when accessor.Has0Params is set, so this action declines any access
        ''' that supplies an argument.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' IntegerType.Result wraps the fixed value 30. That Result is stored on the accessor, the
        ''' accessor is flagged resolved, and the same object is returned to the caller.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(30)
            accessor.result = result
            ' Set only after the result is assigned, so when the accessor is flagged resolved it
            ' already holds the integer.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternNarrowVertical
<Export(GetType(IElementResolver))> _
Public Class msoPatternNarrowVerticalResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds a single parameterless action with CARD_POPULATED, the same setup as every other
    ''' constant resolver in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternNarrowVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the parent id "office.msopatterntype" plus a dot and the lower-cased
            ' member name.
            Return "office.msopatterntype.msopatternnarrowvertical"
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
    ''' The action for this constant; it differs from the others only in the value it produces.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' An access with one or more arguments makes Has0Params false, and the method then returns
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Produces IntegerType.Result(29). The accessor receives the result before resolved is
        ''' set, and the method returns accessor.result, which is the object just built.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(29)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternOutlinedDiamond
<Export(GetType(IElementResolver))> _
Public Class msoPatternOutlinedDiamondResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action carrying CARD_POPULATED; this resolver offers no variant that takes
    ''' parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternOutlinedDiamond"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-cased member name under the pattern-type prefix. TypeId returns this same
            ' string for the instance.
            Return "office.msopatterntype.msopatternoutlineddiamond"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the pattern type and the result is an integer, matching this
            ' resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The only condition checked is the parameter count; scope, context and the resolver
        ''' argument are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Wraps the constant 41 as an integer Result and stores it on the accessor; the returned
        ''' value and accessor.result are the same object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(41)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternPlaid
<Export(GetType(IElementResolver))> _
Public Class msoPatternPlaidResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds one action built with CARD_POPULATED to the inherited action list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternPlaid"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the scheme parent id, dot, lower-cased name; for this member that gives
            ' "office.msopatterntype.msopatternplaid".
            Return "office.msopatterntype.msopatternplaid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shares the "constant" image key with the other member resolvers.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the no-argument form; with any parameter present the method returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Builds IntegerType.Result(42), attaches it to the accessor, marks the accessor resolved
        ''' and hands back the same Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(42)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternShingle
<Export(GetType(IElementResolver))> _
Public Class msoPatternShingleResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Creates the parameterless action with CARD_POPULATED and adds it as this resolver's only
    ''' action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternShingle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Must stay consistent with Name above: the lower-cased Name appended to
            ' "office.msopatterntype.".
            Return "office.msopatterntype.msopatternshingle"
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

        ''' <summary>
        ''' Passes the pattern type as subject and the integer type as result, in the same order
        ''' used by the base constructor calls throughout this file.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The check depends only on accessor.Has0Params; nothing on the resolver or scope affects
        ''' it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The constant here is 47. The value is fixed, so every call builds a new Result carrying
        ''' that same integer.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(47)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternSmallCheckerBoard
<Export(GetType(IElementResolver))> _
Public Class msoPatternSmallCheckerBoardResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the lone CARD_POPULATED action; InitializeMetadata does nothing else.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternSmallCheckerBoard"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Unlike Name, the id is fully lower-cased, so "SmallCheckerBoard" becomes
            ' "smallcheckerboard" here.
            Return "office.msopatterntype.msopatternsmallcheckerboard"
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
    ''' This action holds no fields; it reads only the accessor that is passed in.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns False when the accessor carries parameters, which leaves such an access
        ''' unhandled by this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Produces the integer 17. The accessor is updated in place, with its result set first and
        ''' then resolved, before that same Result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(17)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternSmallConfetti
<Export(GetType(IElementResolver))> _
Public Class msoPatternSmallConfettiResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action with CARD_POPULATED is added; this resolver defines no other actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternSmallConfetti"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The pattern-type prefix followed by the lower-cased member name.
            Return "office.msopatterntype.msopatternsmallconfetti"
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
    ''' Holds this constant's single action; nothing distinguishes it from its siblings except the
    ''' integer in Execute.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' No-argument access is the only form accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns the integer 37 wrapped by IntegerType.Result, after storing it on the accessor
        ''' and setting resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(37)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternSmallGrid
<Export(GetType(IElementResolver))> _
Public Class msoPatternSmallGridResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the parameterless action, marked CARD_POPULATED, to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternSmallGrid"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Member resolvers yield integers; only the type resolver reports the pattern type as
            ' its result.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased "SmallGrid" appended to "office.msopatterntype.".
            Return "office.msopatterntype.msopatternsmallgrid"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Gives True only for an accessor with no parameters; any other accessor gets False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Wraps 23 as an integer Result, records it on the accessor, flags the accessor resolved
        ''' and returns the stored object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(23)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternSolidDiamond
<Export(GetType(IElementResolver))> _
Public Class msoPatternSolidDiamondResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one CARD_POPULATED action, following the same pattern as the other members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternSolidDiamond"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-cased member name under the shared pattern-type prefix; TypeId exposes the
            ' same string.
            Return "office.msopatterntype.msopatternsoliddiamond"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here have to agree with SubjectTypeIds and ResultTypeIds
            ' on the enclosing resolver.
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' This action only handles a member access that passes no arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The fixed value is 39. It is placed on the accessor before the accessor is flagged
        ''' resolved, and that same Result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(39)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternSphere
<Export(GetType(IElementResolver))> _
Public Class msoPatternSphereResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds a single CARD_POPULATED action, which is the only entry this resolver puts in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternSphere"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the parent-id-plus-lower-cased-name scheme used for every member id in this
            ' file.
            Return "office.msopatterntype.msopatternsphere"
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
    ''' A dedicated action type for this constant, built with the "noparam" action name.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A True result depends on accessor.Has0Params alone.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Builds the integer Result 43, stores it in accessor.result, sets accessor.resolved and
        ''' returns the stored object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(43)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternTrellis
<Export(GetType(IElementResolver))> _
Public Class msoPatternTrellisResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the parameterless action with CARD_POPULATED.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternTrellis"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased "Trellis" under "office.msopatterntype.".
            Return "office.msopatterntype.msopatterntrellis"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Rejects any access that carries parameters and accepts only the bare form.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Produces 18. The result is stored before resolved is set, and the method returns the
        ''' same object it stored.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(18)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' MsoPatternType
<Export(GetType(IElementResolver))> _
Public Class MsoPatternTypeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The only resolver in this file that passes NONE instead of CARD_POPULATED to its action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.NONE)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The type name itself; each constant resolver in this file declares this type's id as
            ' its subject.
            Return "MsoPatternType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is the pattern type rather than an integer, which is what makes this
            ' resolver the parent of the constants.
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This resolver's subject is OfficeType, one level above the pattern type, so it is
            ' reached from an office subject.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Every constant resolver's Id starts with this string followed by a dot, so renaming
            ' it means renaming all of those ids as well.
            Return "office.msopatterntype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The only image key in this file other than "constant".
            Return "msopatterntype"
        End Get
    End Property


    ''' <summary>
    ''' Unlike the constant actions, this one yields a type-only Result instead of an integer.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result are reversed compared with the constant actions: the subject
            ' is OfficeType and the result is the pattern type.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPatternTypeType.Id)
        End Sub

        ''' <summary>
        ''' Like the constant actions, this accepts only an access without parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A plain Result is built directly instead of through IntegerType.Result; only its
            ' TypeId is set, and no value is assigned.
            Dim result = New cyrevan.script.common.Result
            ' Tags the result with the pattern type id, the same id that every constant resolver
            ' here declares as its subject.
            result.TypeId = OfficeMsoPatternTypeType.Id
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternUpwardDiagonal
<Export(GetType(IElementResolver))> _
Public Class msoPatternUpwardDiagonalResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the one CARD_POPULATED action this resolver provides.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternUpwardDiagonal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased "UpwardDiagonal" appended to the pattern-type prefix.
            Return "office.msopatterntype.msopatternupwarddiagonal"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for a parameterless accessor; any argument makes it return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Wraps 53 as an integer Result, assigns it to the accessor, marks the accessor resolved
        ''' and returns that Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(53)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternVertical
<Export(GetType(IElementResolver))> _
Public Class msoPatternVerticalResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one parameterless CARD_POPULATED action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Pattern-type prefix plus the lower-cased "Vertical"; this is a separate id from the
            ' "narrowvertical" member.
            Return "office.msopatterntype.msopatternvertical"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Checks only whether the accessor has zero parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The constant returned here is 50; it goes onto the accessor before resolved is set and
        ''' is then returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(50)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternWave
<Export(GetType(IElementResolver))> _
Public Class msoPatternWaveResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the single CARD_POPULATED action to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternWave"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased "Wave" under the shared prefix; the "weave" member below differs
            ' from it by one letter, so keep the two distinct when editing.
            Return "office.msopatterntype.msopatternwave"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Handles only the no-argument form of the member.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Produces the integer 48 as a Result, records it on the accessor, flags the accessor
        ''' resolved and returns the same Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(48)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

' msoPatternWeave
<Export(GetType(IElementResolver))> _
Public Class msoPatternWeaveResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the last constant's single CARD_POPULATED action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.CARD_POPULATED)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternWeave"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased "Weave" appended to "office.msopatterntype.".
            Return "office.msopatterntype.msopatternweave"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the pattern type and result is the integer type, mirroring this
            ' resolver's type-id properties.
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns False for any accessor that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Wraps 44 as an integer Result; the accessor receives it before being marked resolved,
        ''' and that same object is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As cyrevan.script.common.Result = IntegerType.Result(44)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
