' Exposes an Office baseline-alignment enumeration to the script engine as a set of resolvers that
' are each exported through MEF as an IElementResolver. MsoBaselineAlignmentResolver takes an
' Office subject and yields a Result tagged with OfficeMsoBaselineAlignmentType. Each member
' resolver takes that type as its subject and yields a fixed IntegerType value. Chaining works
' because the parent's ResultTypeIds equals every member's SubjectTypeIds. Every resolver
' registers exactly one nested action_noparam in InitializeMetadata, and that action accepts only
' a call with zero parameters.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the name msoBaselineAlignAuto on a baseline-alignment value to the integer constant 5;
''' the other member resolvers below repeat this shape and differ only in name, Id and constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBaselineAlignAutoResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the single action this resolver offers by adding it to the inherited _actions
    ''' collection, so a zero-parameter access is the only form the resolver answers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The constant members pass UseCacheByParams here, whereas the parent
        ' MsoBaselineAlignmentResolver passes None; the flag is only handed to the action's base
        ' constructor.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBaselineAlignAuto"
        End Get
    End Property

    ''' <summary>
    ''' The result is a plain integer rather than an enumeration-typed value, so scripts receive the
    ''' raw number.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Attaches this member to values produced by MsoBaselineAlignmentResolver, whose ResultTypeIds
    ''' returns this same id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    ''' <summary>
    ''' Builds the id from the parent's id "office.msobaselinealignment" plus the lowercased member
    ''' name; it is Shared so other code can refer to it without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobaselinealignment.msobaselinealignauto"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id, so the static and instance identifiers cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every member resolver uses the "constant" key, while the parent uses "msobaselinealignment".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Carries the actual resolution logic for this resolver; each resolver class nests its own
    ''' action_noparam, so the name does not clash.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The last two arguments are the subject and result type ids and must match the outer
            ' SubjectTypeIds and ResultTypeIds, or the action and its resolver will describe
            ' different types.
            MyBase.New("noparam", attributes, OfficeMsoBaselineAlignmentType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only an access with no parameters; any call with arguments returns False and is
        ''' left for other actions or resolvers.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Does not check the parameter count itself, because that rule lives only in CanHandle. It
        ''' stores the result on the accessor, marks it resolved, and then returns the same stored
        ''' object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' For example, msoBaselineAlignAuto always resolves to IntegerType.Result(5), no
            ' matter which scope or context it is called with.
            Dim res As Result = IntegerType.Result(5) ' msoBaselineAlignAuto
            ' The result is written before resolved is set to True, so the accessor is never
            ' flagged as resolved while its result is still unset.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Same shape as the Auto resolver, but it maps msoBaselineAlignBaseline to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBaselineAlignBaselineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBaselineAlignBaseline"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobaselinealignment.msobaselinealignbaseline"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBaselineAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The value 1 comes straight from the code and its trailing comment; this action
            ' computes nothing.
            Dim res As Result = IntegerType.Result(1) ' msoBaselineAlignBaseline
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Maps msoBaselineAlignCenter to the integer 3; apart from that constant and its names, the class
''' matches the other member resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBaselineAlignCenterResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBaselineAlignCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobaselinealignment.msobaselinealigncenter"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBaselineAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The constant 3 is returned unchanged on every zero-parameter access.
            Dim res As Result = IntegerType.Result(3) ' msoBaselineAlignCenter
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Maps msoBaselineAlignFarEast50 to the integer 4, using the same single zero-parameter action.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBaselineAlignFarEast50Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBaselineAlignFarEast50"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobaselinealignment.msobaselinealignfareast50"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBaselineAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The number 4 is hard-coded here and does not depend on the accessor or scope.
            Dim res As Result = IntegerType.Result(4) ' msoBaselineAlignFarEast50
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' The entry point for the enumeration: applied to an Office subject, it produces a typed marker
''' value on which the member resolvers above and below can then be resolved.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoBaselineAlignmentResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Unlike the member resolvers, this one passes ResolverActionAttributes.None.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoBaselineAlignment"
        End Get
    End Property

    ''' <summary>
    ''' The result type is the enumeration type itself, which is what lets member names such as
    ''' msoBaselineAlignTop be resolved on the returned value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    ''' <summary>
    ''' Hangs this resolver off the general Office type rather than off the enumeration.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobaselinealignment"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msobaselinealignment"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The type arguments are the reverse of the members' pairing: the subject is
            ' OfficeType and the result is OfficeMsoBaselineAlignmentType.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBaselineAlignmentType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The Result carries only a TypeId and holds no data value; downstream resolution
            ' depends on that type id alone.
            Dim res As New Result()
            res.TypeId = OfficeMsoBaselineAlignmentType.Id

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Maps msoBaselineAlignMixed to the integer -2, the only negative constant among these members.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBaselineAlignMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBaselineAlignMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobaselinealignment.msobaselinealignmixed"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBaselineAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' IntegerType.Result receives -2 exactly as written, with no offset or conversion.
            Dim res As Result = IntegerType.Result(-2) ' msoBaselineAlignMixed
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Maps msoBaselineAlignTop to the integer 2; the constants across the members are 5, 1, 3, 4, -2
''' and 2, so each member has a distinct value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBaselineAlignTopResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.UseCacheByParams)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBaselineAlignTop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msobaselinealignment.msobaselinealigntop"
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
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBaselineAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns IntegerType.Result(2) for every zero-parameter access, just like the other
            ' constant actions.
            Dim res As Result = IntegerType.Result(2) ' msoBaselineAlignTop
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
