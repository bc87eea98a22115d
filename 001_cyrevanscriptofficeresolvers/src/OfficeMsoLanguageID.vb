' Publishes a set of resolvers that each turn a reference on the office language-id subject type
' into one fixed integer. Every class here is exported through MEF as an IElementResolver and
' reports its names, type ids and the "constant" image key through overridden properties. During
' InitializeMetadata each one registers a single nested action_noparam in the inherited _actions
' collection. When a reference carries no parameters, that action's CanHandle accepts it, and
' Execute stores the class's integer in the accessor, marks it resolved and returns the same
' object. The classes share no state with each other; only their strings and integer literal
' differ.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute with GetType(IElementResolver) is what lets a composition container
''' find this class under the resolver contract. Inheriting AbstractOfficeResolver alone would not
''' make it visible to an import of IElementResolver.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSerbianCyrillicResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Mixed-case name. Unlike Id, it carries no prefix and keeps its capitals, so the two strings
    ''' are not interchangeable.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSerbianCyrillic"
        End Get
    End Property

    ''' <summary>
    ''' Names the produced type. It must agree with the result type id passed to the action's base
    ''' constructor below, since both use IntegerType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject type this resolver attaches to. The nested action repeats
    ''' OfficeMsoLanguageIDType.Id as its subject argument, so changing only one leaves the resolver
    ''' and its action describing different subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. The concatenation yields
    ''' "office.msolanguageid.msolanguageidserbiancyrillic": the common prefix plus the lower-cased
    ''' Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msolanguageid." & "msolanguageidserbiancyrillic"
        End Get
    End Property

    ''' <summary>
    ''' Instance override that forwards to the shared Id, keeping the static and per-instance views
    ''' of the id identical.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The "constant" image key pairs with the ResolverActionAttributes.Constant flag given to the
    ''' action in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Adds exactly one action to the inherited _actions list. Nothing here checks for an existing
    ''' entry, so a second call would append a second, identical action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Nested action owned by this resolver. Every resolver in the file declares its own class of
    ''' this name, and because it is nested, the unqualified reference in InitializeMetadata binds
    ''' to this one and not to a sibling's.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments go to the base in the order action name, attributes, subject type id,
            ' result type id. They mirror SubjectTypeIds and ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts a reference only when it has zero parameters. Resolver, scope and context are
        ''' not consulted, so the decision rests on the accessor alone.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Produces the constant without reading resolver, scope or context, so the same literal is
        ''' wrapped on every call whatever the surrounding state.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 3098 is the value this entry yields. It is wrapped by IntegerType.Result rather than
            ' returned as a bare Integer.
            Dim pResult = IntegerType.Result(3098)
            ' The result is stored before resolved is set to True, so anything observing the flag
            ' finds the value already in place.
            accessor.result = pResult
            accessor.resolved = True

            ' Returns the object just stored, so the return value and accessor.result are the same
            ' reference.
            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSerbianLatinResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSerbianLatin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Gives "office.msolanguageid.msolanguageidserbianlatin". It shares the
            ' "...msolanguageidserbian" stem with the Cyrillic entry and differs only from the
            ' letter after it.
            Return "office.msolanguageid." & "msolanguageidserbianlatin"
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
    ''' The action is created fresh inside this call, so the instance belongs to this resolver's
    ''' list alone.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameter count other than zero falls through to False, so a parameterised
            ' reference is not handled by this action.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 2074 differs from the 3098 of the Cyrillic entry, so the two Serbian entries yield
            ' distinct integers.
            Dim pResult = IntegerType.Result(2074)
            accessor.result = pResult
            ' Setting resolved mutates the accessor passed in. The caller sees the outcome through
            ' the accessor as well as through the return value.
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSesothoResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSesotho"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Concatenates to "office.msolanguageid.msolanguageidsesotho".
            Return "office.msolanguageid." & "msolanguageidsesotho"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives OfficeMsoLanguageIDType.Id and IntegerType.Id directly instead of
            ' reading the outer properties. The two places stay in step only because they are
            ' written identically.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1072 is this entry's integer. It appears only here in the class, so changing the
            ' value needs no matching edit elsewhere.
            Dim pResult = IntegerType.Result(1072)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSimplifiedChineseResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSimplifiedChinese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Yields "office.msolanguageid.msolanguageidsimplifiedchinese".
            Return "office.msolanguageid." & "msolanguageidsimplifiedchinese"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the only test. An accessor with parameters gets False, even though Execute
        ''' would ignore those parameters anyway.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 2052 is the fixed result for this entry.
            Dim pResult = IntegerType.Result(2052)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSindhiPakistanResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This Name extends "msoLanguageIDSindhi" of the next class by "Pakistan". The two
            ' names, and likewise their ids, share a common prefix that only a whole-string
            ' comparison separates.
            Return "msoLanguageIDSindhiPakistan"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Gives "office.msolanguageid.msolanguageidsindhipakistan".
            Return "office.msolanguageid." & "msolanguageidsindhipakistan"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 2137 belongs to the Pakistan entry, while the plain Sindhi entry below yields 1113.
            Dim pResult = IntegerType.Result(2137)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSindhiResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSindhi"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Gives "office.msolanguageid.msolanguageidsindhi", which is itself a prefix of the
            ' Pakistan entry's id above.
            Return "office.msolanguageid." & "msolanguageidsindhi"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1113 is returned for this plain entry.
            Dim pResult = IntegerType.Result(1113)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSinhaleseResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSinhalese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Concatenates to "office.msolanguageid.msolanguageidsinhalese".
            Return "office.msolanguageid." & "msolanguageidsinhalese"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Same nested name as every other action here. Its fully qualified name is
    ''' msoLanguageIDSinhaleseResolver.action_noparam, which is what keeps the sixteen declarations
    ''' from clashing.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1115 is the result, two above the 1113 of the Sindhi entry. The values are
            ' independent literals and are not computed from one another.
            Dim pResult = IntegerType.Result(1115)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSlovakResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSlovak"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Yields "office.msolanguageid.msolanguageidslovak".
            Return "office.msolanguageid." & "msolanguageidslovak"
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

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute is passed here as in every other action in this file.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1051 is the value this entry resolves to.
            Dim pResult = IntegerType.Result(1051)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSlovenianResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSlovenian"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Gives "office.msolanguageid.msolanguageidslovenian". Its stem "msolanguageidslov" is
            ' shared with the Slovak id, so again only the full string tells them apart.
            Return "office.msolanguageid." & "msolanguageidslovenian"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1060 is the result. Editing it alters only this entry, since no other class reads
            ' this literal.
            Dim pResult = IntegerType.Result(1060)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSomaliResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSomali"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Concatenates to "office.msolanguageid.msolanguageidsomali".
            Return "office.msolanguageid." & "msolanguageidsomali"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters means a bare reference to the constant. Supplying any arguments makes
        ''' this return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1143 is the integer produced for this entry.
            Dim pResult = IntegerType.Result(1143)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSorbianResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSorbian"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Yields "office.msolanguageid.msolanguageidsorbian".
            Return "office.msolanguageid." & "msolanguageidsorbian"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1070 is this entry's value.
            Dim pResult = IntegerType.Result(1070)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSpanishArgentinaResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSpanishArgentina"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Gives "office.msolanguageid.msolanguageidspanishargentina". The Spanish entries that
            ' follow share the "...msolanguageidspanish" stem and differ only in the trailing
            ' part.
            Return "office.msolanguageid." & "msolanguageidspanishargentina"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 11274 is larger than the values above but still an ordinary Integer literal, well
            ' within the Int32 range IntegerType.Result receives.
            Dim pResult = IntegerType.Result(11274)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSpanishBoliviaResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSpanishBolivia"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Concatenates to "office.msolanguageid.msolanguageidspanishbolivia".
            Return "office.msolanguageid." & "msolanguageidspanishbolivia"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 16394 is this entry's integer, the largest literal in the file.
            Dim pResult = IntegerType.Result(16394)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSpanishChileResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSpanishChile"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Yields "office.msolanguageid.msolanguageidspanishchile".
            Return "office.msolanguageid." & "msolanguageidspanishchile"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 13322 is the result for this entry.
            Dim pResult = IntegerType.Result(13322)
            accessor.result = pResult
            ' The flag is set after the result so that no reader sees resolved True with a stale
            ' or missing result.
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSpanishColombiaResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSpanishColombia"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Gives "office.msolanguageid.msolanguageidspanishcolombia".
            Return "office.msolanguageid." & "msolanguageidspanishcolombia"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 9226 is the value produced here.
            Dim pResult = IntegerType.Result(9226)
            accessor.result = pResult
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Exported under the same contract as the resolvers above, so the container sees sixteen
''' IElementResolver exports from this file, each with a distinct Id.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDSpanishCostaRicaResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDSpanishCostaRica"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Concatenates to "office.msolanguageid.msolanguageidspanishcostarica". The
            ' "CostaRica" of Name becomes "costarica" with no separator.
            Return "office.msolanguageid." & "msolanguageidspanishcostarica"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 5130 is this entry's integer. All sixteen literals in the file are distinct, so no
            ' two entries resolve to the same value.
            Dim pResult = IntegerType.Result(5130)
            accessor.result = pResult
            accessor.resolved = True

            ' As in the other actions, the returned object is the one held in accessor.result, not
            ' a second wrapper.
            Return accessor.result

        End Function

    End Class

End Class
