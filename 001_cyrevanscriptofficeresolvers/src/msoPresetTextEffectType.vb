' Exposes a text-effect type and four integer constants as MEF IElementResolver parts, in two
' steps. MsoPresetTextEffectResolver turns an OfficeType subject into a bare Result tagged
' OfficeMsoPresetTextEffectType.Id. The four constant resolvers declare that type as their subject
' and each yield a fixed IntegerType result. Each class registers one nested action_noparam that
' accepts only parameterless uses and stores its result in the accessor before flagging it
' resolved. Each value is the Name's numeric suffix minus one: msoTextEffect10 through
' msoTextEffect13 yield 9 through 12.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "Types"

''' <summary>
''' The Export attribute is what lets a catalog-based container find this type resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoPresetTextEffectResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes ResolverActionAttributes.None, as the material type resolver does; the four
        ' constants pass WellKnown.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoPresetTextEffect"
        End Get
    End Property

    ''' <summary>
    ''' Converts an OfficeType subject into OfficeMsoPresetTextEffectType, the subject every
    ''' constant resolver in this file declares.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The dotted key that each constant Id below extends with its lower-cased Name.
            Return "office.msopresettexteffect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Type-specific image key; the constants use "constant".
            Return "msopresettexteffect"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids match the enclosing resolver's SubjectTypeIds and
            ' ResultTypeIds and must be changed together with them.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetTextEffectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Has0Params is the sole test; resolver, scope and context are not consulted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Carries only a TypeId and no value, so it works as a type marker for the constants
            ' below.
            Dim result As New Result
            result.TypeId = OfficeMsoPresetTextEffectType.Id
            ' The result is stored first, then resolved is set, and the accessor's stored object
            ' is returned.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "Resolvers"

<Export(GetType(IElementResolver))>
Public Class msoTextEffect10Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' WellKnown, like every constant resolver here.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffect10"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The constant yields a plain integer rather than another type marker.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Type key plus ".msotexteffect10", the lower-cased Name.
            Return "office.msopresettexteffect.msotexteffect10"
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
            ' Ids here must stay equal to SubjectTypeIds and ResultTypeIds of
            ' msoTextEffect10Resolver.
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Uses with arguments return False and are not handled by this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 9, one less than the Name's suffix 10; msoMaterialTranslucentPowderResolver
            ' also yields 9, but on the material subject type.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoTextEffect11Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffect11"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Type key plus the lower-cased Name.
            Return "office.msopresettexteffect.msotexteffect11"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 10, suffix 11 minus one. Traced: a bare use sets accessor.result to this
            ' integer and accessor.resolved to True, then returns the same object.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))>
Public Class msoTextEffect12Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffect12"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Type key extended with ".msotexteffect12".
            Return "office.msopresettexteffect.msotexteffect12"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 11, suffix 12 minus one.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(11)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoTextEffect13Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffect13"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Type key extended with ".msotexteffect13".
            Return "office.msopresettexteffect.msotexteffect13"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 12, suffix 13 minus one, the largest text-effect value here.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(12)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region
