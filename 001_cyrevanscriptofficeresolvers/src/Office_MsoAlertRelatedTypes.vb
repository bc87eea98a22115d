' Exposes three enumeration-like groups of named integer constants to the script resolver system,
' each group built from one type resolver plus one resolver per member, all exported through MEF
' under the IElementResolver contract. Each type resolver is reached from OfficeType.Id and yields
' a Result that carries only the group's type id, while each member resolver takes that same group
' type id as its subject and yields a fixed IntegerType result. Every resolver adds a single
' action_noparam in InitializeMetadata, and that action accepts only accesses with zero
' parameters. Execute stores the Result in the accessor, flags it resolved and returns the same
' object, so a caller can read the outcome from either place.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "msoAlertIcon"

''' <summary>
''' The MEF export is what offers this class to code importing IElementResolver; a resolver added to
''' any group here needs the same attribute or the composition container will not pick it up.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoAlertIconTypeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Override that fills the inherited _actions list; the type resolver passes Nothing for the
    ''' action attributes, unlike the member resolvers, which pass
    ''' ResolverActionAttributes.Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(Nothing)
        ' This is the only action the class adds, so whether an access is accepted depends on
        ' action_noparam.CanHandle below.
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Display name with a leading capital; it differs in casing from the all-lowercase Id, so code
    ''' comparing one cannot assume the other's spelling.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoAlertIconType"
        End Get
    End Property

    ''' <summary>
    ''' Plural in name but a single id: the group type this resolver produces, which is also the
    ''' SubjectTypeIds value of every msoAlertIcon member resolver in this region, linking
    ''' OfficeType to those integer constants.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoAlertIconTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the root OfficeType, so this group hangs directly off that type rather than
    ''' off another group.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver's id without an instance; each member id in the
    ''' region extends it with a dot and the lowercased member name, for example
    ''' office.msoalerticontype.msoalerticoncritical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoalerticontype"
        End Get
    End Property

    ''' <summary>
    ''' Instance view of the shared Id; both must keep returning the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Key for the group entry itself; every member resolver in this file returns "constant"
    ''' instead.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoalerticontype"
        End Get
    End Property


    ''' <summary>
    ''' Every resolver in this file declares its own nested class with this same name; each is
    ''' scoped to its outer class, so the names do not clash and each can carry its own ids and
    ''' value.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments are the action name, the attributes chosen in InitializeMetadata, then the
            ' subject and result type ids, which are kept equal to the enclosing resolver's
            ' SubjectTypeIds and ResultTypeIds (OfficeType.Id to OfficeMsoAlertIconTypeType.Id);
            ' changing one side without the other would make the action and its resolver disagree.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoAlertIconTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only an access with zero parameters; if any argument is supplied it returns
            ' False and this action declines the access.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Produces the group's type value rather than a number: a fresh Result whose only field
        ''' set here is TypeId, which lets the member resolvers, whose subject is that type id, be
        ''' reached from it.
        ''' </summary>
        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A new Result is created on each call, so no two accesses share an instance.
            Dim result = New Result()
            result.TypeId = OfficeMsoAlertIconTypeType.Id
            ' The result is stored before resolved is set to True, so a caller that sees
            ' accessor.resolved already finds accessor.result filled.
            accessor.result = result
            accessor.resolved = True
            ' Returns the object just stored, so the return value and accessor.result are the same
            ' reference.
            Return accessor.result 'return the result
        End Function

    End Class

End Class


'  msoAlertIconInfo msoAlertIconQuery msoAlertIconCritical msoAlertIconNoIcon
<Export(GetType(IElementResolver))> _
Public Class msoAlertIconCriticalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Member resolvers pass ResolverActionAttributes.Constant, the flag that sets them apart
        ' from the group type resolver, which passes Nothing.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name, starting lowercase, unlike the group resolver's "MsoAlertIconType".
            Return "msoAlertIconCritical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Yields a plain integer, so the chain ends here: OfficeType leads to the alert-icon
            ' group type, which leads to this integer.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the group type produced by MsoAlertIconTypeResolver, so this member
            ' is reached through that group rather than directly from OfficeType.
            Return OfficeMsoAlertIconTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Dotted id: the group id office.msoalerticontype followed by this member's lowercased
            ' name.
            Return "office.msoalerticontype.msoalerticoncritical"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The same "constant" key is shared by every member resolver in the file.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Here the group type id is the subject and IntegerType.Id the result, matching the
            ' enclosing class's properties.
            MyBase.New("noparam", attributes, OfficeMsoAlertIconTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter rule as the group action; an access with arguments is refused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Returns a fixed integer regardless of scope, context or resolver; none of the parameters
        ''' is read apart from writing to the accessor.
        ''' </summary>
        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Trace: msoAlertIconCritical accessed with no arguments passes CanHandle, then
            ' IntegerType.Result(1) is built, stored in accessor.result and flagged resolved.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertIconInfoResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers one Constant-flagged action, as every member resolver in this region does.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name for the informational icon constant; its Id below is the group id plus
            ' the lowercased name.
            Return "msoAlertIconInfo"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as the other alert-icon members, so all four are reached from one group
            ' type.
            Return OfficeMsoAlertIconTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Must stay unique among the exported resolvers' ids; it differs from its siblings
            ' only in the final segment.
            Return "office.msoalerticontype.msoalerticoninfo"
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
            ' Subject and result ids identical to the other alert-icon member actions; only the
            ' integer returned in Execute differs.
            MyBase.New("noparam", attributes, OfficeMsoAlertIconTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The value is 4; within this group the values are NoIcon 0, Critical 1, Query 2 and
            ' Info 4, so declaration order in the file is not value order, and each value lives
            ' only in its own Execute.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertIconNoIconResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action, like its siblings.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name for the no-icon constant.
            Return "msoAlertIconNoIcon"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the alert-icon group type, like the other three members.
            Return OfficeMsoAlertIconTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalerticontype.msoalerticonnoicon"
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
            ' Same id pair as the other alert-icon member actions.
            MyBase.New("noparam", attributes, OfficeMsoAlertIconTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Arguments make CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 0, the lowest value in the alert-icon group; trace: a zero-argument access
            ' to msoAlertIconNoIcon yields IntegerType.Result(0) with resolved set to True.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertIconQueryResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action, like its siblings.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name for the query icon constant.
            Return "msoAlertIconQuery"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the alert-icon group type.
            Return OfficeMsoAlertIconTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalerticontype.msoalerticonquery"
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
            ' Same id pair as the other alert-icon member actions.
            MyBase.New("noparam", attributes, OfficeMsoAlertIconTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 2, which sits between Critical's 1 and Info's 4 in this group.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

#End Region

#Region "msoAlertDefault"
''' <summary>
''' Group type resolver for the second group; it repeats the alert-icon group pattern, with only
''' names and ids changed.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoAlertDefaultTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Nothing for the attributes, matching the other group type resolvers rather than the
        ' Constant-flagged members.
        Dim action = New action_noparam(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoAlertDefaultType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Group type id produced here; the five msoAlertDefault members use it as their
            ' subject.
            Return OfficeMsoAlertDefaultTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Hangs off the root OfficeType, like the other two group type resolvers.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Base of the member ids office.msoalertdefaulttype.msoalertdefaultfirst through
            ' msoalertdefaultfifth.
            Return "office.msoalertdefaulttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Group key, distinct from the members' shared "constant".
            Return "msoalertdefaulttype"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' OfficeType.Id to OfficeMsoAlertDefaultTypeType.Id, matching this resolver's subject
            ' and result properties.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoAlertDefaultTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A value-less Result carrying only the group type id, from which the member resolvers
            ' are reached.
            Dim result = New Result()
            result.TypeId = OfficeMsoAlertDefaultTypeType.Id
            accessor.result = result
            ' Result stored first, then flagged resolved, as in every Execute in this file.
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

' msoAlertDefaultFirst msoAlertDefaultSecond msoAlertDefaultThird msoAlertDefaultFourth msoAlertDefaultFifth
<Export(GetType(IElementResolver))> _
Public Class msoAlertDefaultFirstResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action for the first member of this group.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name; values in this group follow declaration order.
            Return "msoAlertDefaultFirst"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the default-button group type.
            Return OfficeMsoAlertDefaultTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertdefaulttype.msoalertdefaultfirst"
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
            ' Group type id as subject, IntegerType.Id as result.
            MyBase.New("noparam", attributes, OfficeMsoAlertDefaultTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Arguments make CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 0; the group runs First 0, Second 1, Third 2, Fourth 3, Fifth 4, one more
            ' per member in file order.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertDefaultSecondResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Second member of the group.
            Return "msoAlertDefaultSecond"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the same group type as the other four members.
            Return OfficeMsoAlertDefaultTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertdefaulttype.msoalertdefaultsecond"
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
            ' Same id pair as the other default-group member actions.
            MyBase.New("noparam", attributes, OfficeMsoAlertDefaultTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 1; trace: msoAlertDefaultSecond with no arguments yields
            ' IntegerType.Result(1), stored and flagged resolved.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertDefaultThirdResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Third member of the group.
            Return "msoAlertDefaultThird"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the default-button group type.
            Return OfficeMsoAlertDefaultTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertdefaulttype.msoalertdefaultthird"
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
            ' Same id pair as its siblings.
            MyBase.New("noparam", attributes, OfficeMsoAlertDefaultTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 2.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertDefaultFourthResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Fourth member of the group.
            Return "msoAlertDefaultFourth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the default-button group type.
            Return OfficeMsoAlertDefaultTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertdefaulttype.msoalertdefaultfourth"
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
            ' Same id pair as its siblings.
            MyBase.New("noparam", attributes, OfficeMsoAlertDefaultTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 3.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertDefaultFifthResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action for the last member of this group.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Fifth member of the group.
            Return "msoAlertDefaultFifth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the default-button group type.
            Return OfficeMsoAlertDefaultTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertdefaulttype.msoalertdefaultfifth"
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
            ' Same id pair as its siblings.
            MyBase.New("noparam", attributes, OfficeMsoAlertDefaultTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 4, the highest value in this group.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class


#End Region

#Region "msoAlertCancel"

''' <summary>
''' Group type resolver for the third group, following the same pattern as the other two group type
''' resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoAlertCancelTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Nothing for the attributes, as with the other group type resolvers.
        Dim action = New action_noparam(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoAlertCancelType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Group type id produced here; the four msoAlertCancel members use it as their
            ' subject.
            Return OfficeMsoAlertCancelTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Hangs off the root OfficeType.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Base of the member ids office.msoalertcanceltype.msoalertcancelfirst through
            ' msoalertcancelfourth.
            Return "office.msoalertcanceltype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Group key, distinct from the members' "constant".
            Return "msoalertcanceltype"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' OfficeType.Id to OfficeMsoAlertCancelTypeType.Id, matching this resolver's
            ' properties.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoAlertCancelTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A value-less Result typed as the cancel group, from which its members are reached.
            Dim result = New Result()
            result.TypeId = OfficeMsoAlertCancelTypeType.Id
            accessor.result = result
            ' Flag set after the result is stored.
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertCancelFirstResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action for the first cancel member.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name; this group's values also follow declaration order.
            Return "msoAlertCancelFirst"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the cancel group type.
            Return OfficeMsoAlertCancelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertcanceltype.msoalertcancelfirst"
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
            ' Group type id as subject, IntegerType.Id as result.
            MyBase.New("noparam", attributes, OfficeMsoAlertCancelTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Arguments make CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 0; the group runs First 0, Second 1, Third 2, Fourth 3.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertCancelSecondResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Second cancel member.
            Return "msoAlertCancelSecond"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the cancel group type.
            Return OfficeMsoAlertCancelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertcanceltype.msoalertcancelsecond"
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
            ' Same id pair as its siblings.
            MyBase.New("noparam", attributes, OfficeMsoAlertCancelTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 1.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertCancelThirdResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Third cancel member.
            Return "msoAlertCancelThird"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the cancel group type.
            Return OfficeMsoAlertCancelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertcanceltype.msoalertcancelthird"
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
            ' Same id pair as its siblings.
            MyBase.New("noparam", attributes, OfficeMsoAlertCancelTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 2.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoAlertCancelFourthResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant-flagged action for the last cancel member.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Fourth cancel member.
            Return "msoAlertCancelFourth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from the cancel group type.
            Return OfficeMsoAlertCancelTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Group id plus the lowercased member name.
            Return "office.msoalertcanceltype.msoalertcancelfourth"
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
            ' Same id pair as its siblings.
            MyBase.New("noparam", attributes, OfficeMsoAlertCancelTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function [Execute](resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 3; trace: msoAlertCancelFourth with no arguments passes CanHandle and yields
            ' IntegerType.Result(3), stored in the accessor and flagged resolved.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result 'return the result
        End Function

    End Class

End Class

#End Region
