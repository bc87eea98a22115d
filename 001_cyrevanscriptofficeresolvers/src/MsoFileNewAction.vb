' Makes a set of script elements available by exporting each resolver to MEF under the
' IElementResolver contract. One resolver takes an Office subject and returns a value typed as the
' MsoFileNewAction type. Three others take that type as their subject and resolve to fixed
' integers: msoEditFile 0, msoCreateNewFile 1 and msoOpenFile 2. Each resolver registers a single
' no-argument action in InitializeMetadata. That action's CanHandle admits only accessors without
' parameters, and its Execute writes a Result into the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports cyrevan.script.common

''' <summary>
''' Exporting under the IElementResolver contract is what lets a MEF container collect this class
''' along with the other resolvers; without the attribute the class still compiles but is not
''' imported through that contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoCreateNewFileResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the one action this resolver offers to the inherited _actions list; IsStatic and IsPure
    ''' are bit flags joined with Or, so both are set, whereas MsoFileNewActionResolver below
    ''' registers its action with none.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCreateNewFile"
        End Get
    End Property

    ''' <summary>
    ''' This id and SubjectTypeIds are repeated in the base constructor call of action_noparam; both
    ''' places must name the same types, or the resolver and its action describe different
    ''' signatures.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewActionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance, and TypeId returns it, so the string
    ''' exists once; it is the parent id office.msofilenewaction followed by a dot and the
    ''' lower-cased element name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewaction.msocreatenewfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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
    ''' Holds the behaviour of the element; the base constructor takes the action name noparam, the
    ''' flags, the subject type id and the result type id, in that order.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileNewActionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Gives True only when the accessor has no parameters, so an accessor with even one
        ''' argument is turned away before Execute is reached.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Does not check the parameter count itself and so depends on CanHandle having accepted
        ''' the accessor first; each call builds a fresh integer Result of 1, stores it on the
        ''' accessor, marks the accessor resolved and returns that same stored object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            Dim o As Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Same layout as msoCreateNewFileResolver, differing only in name, id and the integer it yields.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEditFileResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEditFile"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewActionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewaction.msoeditfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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
            MyBase.New("noparam", attributes, OfficeMsoFileNewActionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 0, the lowest of the three constants whose subject is MsoFileNewAction:
            ' msoEditFile 0, msoCreateNewFile 1, msoOpenFile 2.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(0)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Unlike the other three resolvers here, its subject is the Office type and its result is the
''' MsoFileNewAction type. Its result id is the subject id the three constant resolvers declare,
''' which links an Office subject to those constants.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoFileNewActionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registered with no flags, so neither IsStatic nor IsPure is set for this type step.
        Dim a1 As New action_noparam(ResolverActionAttributes.none)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoFileNewAction"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFileNewActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewaction"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses an image key of its own instead of constant, equal to the last segment of its
            ' id.
            Return "msofilenewaction"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are the reverse of those in the constant actions: Office goes in
            ' and MsoFileNewAction comes out.
            MyBase.New("noparam", attributes, OfficeType.Id,
                    OfficeMsoFileNewActionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Only a type id is given to the Result and no value is set, so what flows on is the
            ' MsoFileNewAction type itself; a new Result is built on each call, and resolved is
            ' set only after the result is in place.
            Dim ret As New Result
            ret.TypeId = OfficeMsoFileNewActionType.Id
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoOpenFileResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoOpenFile"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewActionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewaction.msoopenfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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
            MyBase.New("noparam", attributes, OfficeMsoFileNewActionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 2; like the other constants it ignores resolver, scope and context, and its
            ' output depends only on having been accepted by CanHandle.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
