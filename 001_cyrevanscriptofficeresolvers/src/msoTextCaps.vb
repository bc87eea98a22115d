Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Constant msoAllCaps under the MsoTextCaps group. It resolves to 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAllCapsResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers one action in the inherited _actions list, so the zero-parameter form handled by
    ''' action_noparam is the only action this resolver offers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' 128 like every constant. Only MsoTextCapsResolver registers with 0.
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        ' Without this Add the resolver would expose no action, and the constant could not produce
        ' its value.
        Me._actions.Add(noparamAction)

    End Sub

    ''' <summary>
    ''' Name keeps the mixed-case spelling used for the constant, while Id below is lower-cased and
    ''' carries the group prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAllCaps"
        End Get
    End Property

    ''' <summary>
    ''' The constant yields a plain Integer, so its result type is IntegerType and not the group
    ''' type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the text-caps group type, the same Id that MsoTextCapsResolver reports as its
    ''' result, which places this constant under that group.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextCapsType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the Id can be read without creating a resolver; TypeId below returns this same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Built as the group Id "office.msotextcaps" + "." + the lower-cased constant
            ' name.
            Return "office.msotextcaps.msoallcaps"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so both views of the resolver's identity are one string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All four caps constants in this file share "constant"; only the group resolver uses a
    ''' different key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver class in this file nests its own action_noparam. They are separate types with
    ''' the same name, differing only in the value or result type they produce.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base receives the action name "noparam", the attributes passed in, then the
            ' subject Id and the result Id, in that order. These two Ids must agree with
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoTextCapsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are not consulted; only the accessor's
        ''' parameter count decides. A bare msoAllCaps reference gives True, and a reference
        ''' carrying one argument gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Produces the same fixed value on every call, whatever the scope and context.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Values in this group: NoCaps=0, SmallCaps=1, AllCaps=2, CapsMixed=-2. Each must
            ' stay equal to the Office constant of the same name.
            Dim result As Result = IntegerType.Result(2)

            ' The Result is stored on the accessor as well as returned, so code that reads
            ' accessor.result sees the same object.
            accessor.result = result

            ' Set only after the result is assigned, so the flag is raised only once a value is
            ' present.
            accessor.resolved = True
            ' Returns the field just set, which holds the same object as the local.
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant msoCapsMixed. It is the only negative value among these groups.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCapsMixedResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Same single registration as the other constants, with attributes 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    ''' <summary>
    ''' Lookups by Name and by Id use different spellings: this mixed-case name against the
    ''' lower-cased Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCapsMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextCapsType.Id
        End Get
    End Property


    ''' <summary>
    ''' Group Id "office.msotextcaps" plus "." plus "msocapsmixed", the lower-cased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextcaps.msocapsmixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the other constant actions; only the Integer passed to IntegerType.Result
    ''' differs.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTextCapsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines whenever the accessor carries any parameter, so msoCapsMixed works only as a
        ''' bare name.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Trace: a bare msoCapsMixed reference passes CanHandle, then this wraps -2 as an Integer
        ''' Result, stores it and flags the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' -2 is the constant's value. Code handling this group must not assume values are
            ' non-negative or contiguous, since 0, 1, 2, -2 leaves gaps.
            Dim result As Result = IntegerType.Result(-2)

            ' The result is stored before resolved is set, in the same order every action in this
            ' file uses.
            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant msoNoCaps. It resolves to 0.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoNoCapsResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    ''' <summary>
    ''' One zero-parameter action with the constant attributes 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name is the spelling script code uses; the lower-cased form appears only in Id.
            Return "msoNoCaps"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextCapsType.Id
        End Get
    End Property


    ''' <summary>
    ''' Worked example of the Id rule: group Id "office.msotextcaps" + "." + lower-cased "msoNoCaps"
    ''' gives "office.msotextcaps.msonocaps".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextcaps.msonocaps"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTextCapsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the only gate. A reference with arguments makes this action decline.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Zero is the NoCaps value, not a missing result.
            Dim result As Result = IntegerType.Result(0)

            ' Stored even though the value is 0, so a zero result still leaves the accessor
            ' resolved.
            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant msoSmallCaps. It resolves to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoSmallCapsResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers the single zero-parameter action, as its three sibling constants do.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSmallCaps"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextCapsType.Id
        End Get
    End Property


    ''' <summary>
    ''' The lower-cased Name under the group prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextcaps.msosmallcaps"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTextCapsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Trace: a bare msoSmallCaps reference passes CanHandle, then Execute wraps 1 as an
        ''' Integer Result, stores it and flags the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 1 sits between NoCaps (0) and AllCaps (2) in this group.
            Dim result As Result = IntegerType.Result(1)

            accessor.result = result

            ' Raised only after accessor.result holds the value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Group resolver for text capitalisation. Its four constants above all name this group's type
''' as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoTextCapsResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' The constructor adds nothing; the single action comes from InitializeMetadata.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Group resolvers register with attributes 0; the constants use 128.
        Dim noparamAction As New action_noparam(CType(0, ResolverActionAttributes))

        ' Like its constants, the group exposes a single action, but that action is registered
        ' with attributes 0.
        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoTextCaps"
        End Get
    End Property

    ''' <summary>
    ''' Type chain: Office → this group type → Integer for each constant.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is the group type, which is the subject every caps constant above
            ' declares; that shared Id links the constants to this group.
            Return OfficeMsoTextCapsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The group itself takes Office as its subject, one level above the constants.
            Return OfficeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' This prefix begins all four constant Ids in this file.
            Return "office.msotextcaps"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The group has its own icon key, while its constants share "constant".
            Return "msotextcaps"
        End Get
    End Property

    ''' <summary>
    ''' Unlike the constants' actions, this action's Execute returns a Result that has a type but no
    ''' value.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The constructor receives Office as subject and the group type as result,
            ' matching SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTextCapsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare reference is handled. Parameters make this action decline.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Only the accessor is used; the same valueless group Result is built on each call.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' No value is set, only TypeId. The integers come from the constant resolvers.
            Dim result As New Result()

            ' Only TypeId is set, giving the Result the group type that the constants name as
            ' their subject.
            result.TypeId = OfficeMsoTextCapsType.Id


            ' Stored on the accessor so the Result stays reachable after the return, as in the
            ' constant actions.
            accessor.result = result

            ' The accessor keeps the same Result object that is returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
