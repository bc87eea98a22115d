' Resolves the name MsoTargetBrowser and its member names for scripts, through resolvers that MEF
' discovers. MsoTargetBrowserResolver turns MsoTargetBrowser, applied to an Office subject, into a
' valueless result tagged with the target-browser type. The five other resolvers take that type as
' their subject, and each turns one member name into a fixed integer. Every resolver adds one
' action in InitializeMetadata. That action accepts only parameterless access, writes its Result
' into the accessor, marks the accessor resolved and returns the result, so a script goes from an
' Office subject to MsoTargetBrowser to a member and ends with an integer.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute makes this class visible to MEF composition as an IElementResolver, and the
''' empty constructor leaves all setup to InitializeMetadata.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoTargetBrowserResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' The attribute value here is 0, unlike the 128 that every member resolver in this file
        ' passes; this is the only difference in how their actions are flagged.
        Dim noparamAction As New action_noparam(CType(0, ResolverActionAttributes))

        ' _actions is inherited from AbstractOfficeResolver, and the single action added here is
        ' the only handler this resolver has.
        Me._actions.Add(noparamAction)

    End Sub

    ''' <summary>
    ''' The identifier starts with a capital M, unlike the member names below, which start with a
    ''' lowercase mso.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoTargetBrowser"
        End Get
    End Property

    ''' <summary>
    ''' This must match the result type id passed to action_noparam's base constructor, or the
    ''' declared and produced types disagree.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTargetBrowserType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the general Office type, which places this resolver one level above the
    ''' members, whose subject is the type this one produces.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so other code can read the id without an instance; member ids extend it with a dot
    ''' and their lowercased name, as in office.msotargetbrowser.msotargetbrowserie4.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotargetbrowser"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' This resolver uses its own image key, while every member resolver uses "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msotargetbrowser"
        End Get
    End Property

    ''' <summary>
    ''' Each outer resolver nests its own action_noparam, so the identical class names do not
    ''' collide.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Base arguments are the action name, attribute flags, subject type id and result type
            ' id, the last two mirroring SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTargetBrowserType.Id)
        End Sub

        ''' <summary>
        ''' True only for zero parameters, so a call written with arguments, such as
        ''' MsoTargetBrowser(1), is not taken by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not re-check parameters and relies on CanHandle having accepted the access
        ''' first.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result gets only a type id and no value, so later lookups can select member
            ' resolvers by OfficeMsoTargetBrowserType.Id.
            Dim result As New Result()

            result.TypeId = OfficeMsoTargetBrowserType.Id

            ' The outcome is reported by storing it on the accessor and setting resolved; the
            ' returned object is that same stored result.
            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' The five member resolvers share one shape and differ only in Name, Id and the integer returned,
''' so a new member needs all three changed together.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTargetBrowserIE4Resolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' 128 is the flag value used by every member action in this file.
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTargetBrowserIE4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is a plain integer, so nothing further resolves on the target-browser
            ' type after a member.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the target-browser type, so this name applies to what
            ' MsoTargetBrowserResolver produces rather than to the Office subject directly.
            Return OfficeMsoTargetBrowserType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is the parent id plus a dot and the member name in lowercase.
            Return "office.msotargetbrowser.msotargetbrowserie4"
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
    ''' Same contract as the type-level action, but declared to go from the target-browser type to
    ''' IntegerType.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTargetBrowserType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts parameterless access only, just like the type-level action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' msoTargetBrowserIE4 resolves to 2, and IntegerType.Result wraps that number as a
            ' Result.
            Dim result As Result = IntegerType.Result(2)

            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Same shape as the IE4 resolver; only the name, id and value differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTargetBrowserIE5Resolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTargetBrowserIE5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTargetBrowserType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotargetbrowser.msotargetbrowserie5"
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
            MyBase.New("noparam", attributes, OfficeMsoTargetBrowserType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' msoTargetBrowserIE5 resolves to 3.
            Dim result As Result = IntegerType.Result(3)

            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Same shape as the IE4 resolver, for the IE6 member.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTargetBrowserIE6Resolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTargetBrowserIE6"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTargetBrowserType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotargetbrowser.msotargetbrowserie6"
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
            MyBase.New("noparam", attributes, OfficeMsoTargetBrowserType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' msoTargetBrowserIE6 resolves to 4, the highest value in this file.
            Dim result As Result = IntegerType.Result(4)

            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Although declared after the IE members, V3 holds the lowest value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTargetBrowserV3Resolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTargetBrowserV3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTargetBrowserType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotargetbrowser.msotargetbrowserv3"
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
            MyBase.New("noparam", attributes, OfficeMsoTargetBrowserType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' msoTargetBrowserV3 resolves to 0, so values do not follow declaration order: V3 0,
            ' V4 1, IE4 2, IE5 3, IE6 4.
            Dim result As Result = IntegerType.Result(0)

            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Last member resolver; its value fills the only gap left in the range 0 through 4.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTargetBrowserV4Resolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTargetBrowserV4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTargetBrowserType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotargetbrowser.msotargetbrowserv4"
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
            MyBase.New("noparam", attributes, OfficeMsoTargetBrowserType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' msoTargetBrowserV4 resolves to 1, so the five members cover 0 through 4 with no
            ' duplicates.
            Dim result As Result = IntegerType.Result(1)

            accessor.result = result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
