Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Script constant msoLineStylePreset10, with code 10010 (10000 + 10).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset10Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The Export attribute above lets a MEF catalog supply this class as an IElementResolver. This
    ''' override adds exactly one action to the inherited _actions list and nothing else, so any use
    ''' of this constant is answered by action_noparam or not at all.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub
    ''' <summary>
    ''' This is the script-visible spelling of the constant. Id below is the same text in lower
    ''' case, placed behind the "office.msoshapestyleindex." prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset10"
        End Get
    End Property

    ''' <summary>
    ''' This is the same result type id that action_noparam passes to its base constructor, so the
    ''' class and its only action both report an integer result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject type id here equals the one given to the action's base constructor, which ties
    ''' the constant to the msoshapestyleindex subject at both levels.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared, so other code can read this resolver's id without an instance. TypeId returns
    ''' this same string, so the shared and instance views always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoshapestyleindex.msolinestylepreset10"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns the same "constant" image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' This nested action answers a bare reference to the constant. Each resolver class declares
    ''' its own copy, and the copies differ only in the integer that Execute stores.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action name "noparam", the attributes, then the
            ' subject type and the result type, in that order. That pair matches SubjectTypeIds
            ' and ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The action accepts an element only when the accessor reports no parameters. A reference
        ''' written with arguments is therefore never answered here; resolver, scope and context are
        ''' not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' Execute sets accessor.result before setting accessor.resolved and then returns that same
        ''' object. A caller can read the value either from the return value or from the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            accessor.result = IntegerType.Result(10010)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset11, with code 10011 (10000 + 11).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset11Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' As in every resolver in this file, a single action created with
    ''' ResolverActionAttributes.None makes up the whole action set.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset11"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Name in lower case under the shared prefix: "msoLineStylePreset11" becomes
    ''' "office.msoshapestyleindex.msolinestylepreset11".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoshapestyleindex.msolinestylepreset11"
        End Get
    End Property

    ''' <summary>
    ''' This instance property returns the shared Id, so both report the same string.
    ''' </summary>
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The only condition is a parameter count of zero. The same accessor with one or more
        ''' parameters is rejected.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' What is stored and returned is the value built by IntegerType.Result, not the bare
        ''' integer literal.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            accessor.result = IntegerType.Result(10011)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset12, with code 10012 (10000 + 12).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset12Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The registration is identical to the other resolvers here; only the constant that Execute
    ''' writes distinguishes this class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset12"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id follows the lower-case rule: "msoLineStylePreset12" becomes
    ''' "office.msoshapestyleindex.msolinestylepreset12".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoshapestyleindex.msolinestylepreset12"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same ones the outer class
            ' reports.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The zero-parameter test is the whole check; nothing else about the element is inspected.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' Execute does not check the parameter count itself; that test exists only in CanHandle.
        ''' The method sets the resolved flag only after the result is in place.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            accessor.result = IntegerType.Result(10012)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset13, with code 10013 (10000 + 13).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset13Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action is registered, so this resolver offers no parameterized form of the constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset13"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lower-cased Name under the "office.msoshapestyleindex." prefix gives this id.
            Return "office.msoshapestyleindex.msolinestylepreset13"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only an accessor with zero parameters passes this check.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' The accessor is updated in place, and the returned object is the one just stored in
        ''' accessor.result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            accessor.result = IntegerType.Result(10013)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset14, with code 10014 (10000 + 14).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset14Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The override adds a single action created with ResolverActionAttributes.None to the
    ''' inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset14"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This id matches Name once lower-cased and prefixed, following the pattern used by
            ' the other resolvers in this file.
            Return "office.msoshapestyleindex.msolinestylepreset14"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A reference with arguments fails this check.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' The stored result comes from IntegerType.Result and is returned unchanged after resolved
        ''' is set to True.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            accessor.result = IntegerType.Result(10014)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset15, with code 10015 (10000 + 15).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset15Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' This resolver has the same single-action setup as the rest of the file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset15"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id is the lower-cased Name behind the shared prefix.
            Return "office.msoshapestyleindex.msolinestylepreset15"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The check passes only when Has0Params is true.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' This result is what distinguishes the class from its neighbours. Setting resolved after
        ''' result keeps the flag from being raised before a value exists.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            accessor.result = IntegerType.Result(10015)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset16, with code 10016 (10000 + 16).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset16Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The last resolver in the file follows the same pattern: one action, no attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset16"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The suffix "msolinestylepreset16" is Name in lower case.
            Return "office.msoshapestyleindex.msolinestylepreset16"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a parameterless reference is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' This method stores the integer built by IntegerType.Result in the accessor, marks the
        ''' accessor resolved, and returns the stored value, exactly as the other resolvers in this
        ''' file do.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            accessor.result = IntegerType.Result(10016)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
