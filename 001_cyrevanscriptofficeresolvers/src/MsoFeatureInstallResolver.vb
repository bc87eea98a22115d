' Exposes three MEF-exported resolvers for a feature-install enumeration: one for the enumeration
' name and two for its members. MsoFeatureInstallResolver takes a subject of OfficeType and yields
' a Result that carries only the TypeId OfficeMsoFeatureInstallType.Id. The two member resolvers
' declare that same id as their subject and yield fixed IntegerType results, 1 and 2. Each
' resolver registers one nested action in InitializeMetadata, and that action does the work. Its
' CanHandle accepts only parameterless accessors, and its Execute stores the result on the
' accessor, flags it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' container importing that contract discovers it without the class being referenced by name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFeatureInstallOnDemandResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' InitializeMetadata fills the inherited _actions list, and this single action is the
        ' resolver's only way to produce a value. It is marked CACHEABLE, and Execute returns the
        ' same literal on every call.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFeatureInstallOnDemand"
        End Get
    End Property


    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds each return a single id here. The same pair is passed to
    ''' the action's base constructor below.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFeatureInstallType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared so other code can read the identifier without an instance, and TypeId below
    ''' returns it unchanged. The dotted form nests the member under the parent id
    ''' office.msofeatureinstall.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofeatureinstall.msofeatureinstallondemand"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Member resolvers use the image key constant, while the enumeration resolver at the end of
    ''' the file uses its own key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Gates on arity alone: an accessor with any parameters gets False, so this action never
        ''' claims a call that passes arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A literal 1; the sibling member below returns 2, so the two values stay distinct
            ' within this enumeration.
            Dim result As Result = IntegerType.Result(1)
            ' The result is stored on the accessor and flagged resolved before being returned, so
            ' the caller receives the same object the accessor now holds.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' The last two base arguments are the subject and result type ids, matching
            ' SubjectTypeIds and ResultTypeIds above; editing one side without the other makes the
            ' action and its resolver disagree.
            MyBase.New("noparam", attributes, OfficeMsoFeatureInstallType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Same shape as the resolver above; only Name, Id and the integer returned by Execute differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFeatureInstallOnDemandWithUIResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFeatureInstallOnDemandWithUI"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFeatureInstallType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofeatureinstall.msofeatureinstallondemandwithui"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 2, one more than msoFeatureInstallOnDemand.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFeatureInstallType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Resolves the enumeration name itself. Its result type id is the subject type id of both member
''' resolvers above, which is what connects the enumeration to lookups of its members.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFeatureInstallResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with NONE rather than the CACHEABLE flag the member actions use.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.NONE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFeatureInstall"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFeatureInstallType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofeatureinstall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msofeatureinstall"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result is built on each call, and only its TypeId is set. That id is the one
            ' the member resolvers list as their subject.
            Dim result As New Result
            result.TypeId = OfficeMsoFeatureInstallType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is OfficeType and the result is OfficeMsoFeatureInstallType, mirroring
            ' this resolver's own SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFeatureInstallType.Id)
        End Sub
    End Class
End Class
