' Exposes a script-visible material type and a set of named integer constants to a MEF composition
' container: every class carries an Export of IElementResolver, so a catalog can find it without
' any other registration. MsoPresetMaterialResolver takes an OfficeType subject and yields a bare
' Result tagged only with OfficeMsoPresetMaterialType.Id. Each remaining resolver declares that
' material type as its subject and yields one fixed IntegerType result. Each class adds one nested
' action_noparam in InitializeMetadata. Its CanHandle accepts only parameterless accessors, and
' its Execute writes the result into the accessor before flagging it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "Types"

''' <summary>
''' The Export attribute is the only registration shown for this class, so without it a
''' catalog-based container would not discover the type resolver at all.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoPresetMaterialResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the single action this class contributes to the inherited _actions list. It is created
    ''' with ResolverActionAttributes.None, while every constant resolver below passes WellKnown.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The unqualified action_noparam binds to this class's own nested type, because nested
        ' types of the enclosing class are found first. Every resolver here defines a separate
        ' nested class with the same name, so a copied resolver needs its own copy of the nested
        ' class as well.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Name returns the mixed-case string "MsoPresetMaterial", while Id below returns a dotted
    ''' lower-case key; they are independent literals, so editing one leaves the other unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoPresetMaterial"
        End Get
    End Property

    ''' <summary>
    ''' Result and subject ids together say this resolver turns an OfficeType value into an
    ''' OfficeMsoPresetMaterialType value. That material type id is the subject every constant
    ''' resolver in this file declares.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can read the key without an instance; its text is the prefix each
    ''' constant Id here extends, e.g. "office.msopresetmaterial" plus ".msomaterialplastic".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresetmaterial"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id rather than a second literal, so the instance key and the static key
    ''' cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The type resolver uses its own image key, "msopresetmaterial"; all the constant resolvers
    ''' below return "constant" instead.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msopresetmaterial"
        End Get
    End Property

    ''' <summary>
    ''' Handles a use of the type name with no arguments on an OfficeType subject, producing the
    ''' type marker the constants then apply to.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The third and fourth base arguments repeat SubjectTypeIds and ResultTypeIds of the
            ' enclosing resolver, so changing either pair needs the same change in the other.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetMaterialType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only Has0Params decides; resolver, scope and context are ignored, and any use with
            ' arguments gets False, so Execute is not reached for it through this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' A fresh Result with only TypeId set and no value: it marks the material type rather
            ' than carrying data. Its TypeId equals the subject type the constant resolvers
            ' declare.
            Dim result As New Result
            result.TypeId = OfficeMsoPresetMaterialType.Id
            ' The result is stored before resolved is set. The method returns accessor.result
            ' rather than the local, so the returned object and the one on the accessor are the
            ' same.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "Resolvers"

#Region "Materials"

''' <summary>
''' Exported separately from the type resolver, so each constant is discovered as its own part.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoPresetMaterialMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' WellKnown is passed here and in every constant resolver, in contrast to None on the type
        ' resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoPresetMaterialMixed"
        End Get
    End Property

    ''' <summary>
    ''' The constant resolves to a plain integer type while its subject is the material type, so it
    ''' applies to what MsoPresetMaterialResolver produces rather than to an OfficeType value
    ''' directly.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The Id is the type's "office.msopresetmaterial" key plus a dot and the lower-cased
            ' Name.
            Return "office.msopresetmaterial.msopresetmaterialmixed"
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
            ' Subject and result ids here must stay equal to SubjectTypeIds and ResultTypeIds of
            ' msoPresetMaterialMixedResolver.
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Returns False for any use that passes arguments, so the constant is only resolved
            ' when written bare.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields IntegerType.Result(-2), the only negative value among these constants.
            ' Example: a parameterless use on a material-type subject leaves accessor.result
            ' holding that integer and accessor.resolved True.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(-2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialPlasticResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Same registration pattern as the other constants: one WellKnown action and nothing else
        ' added.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialPlastic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The dotted key ends in the lower-cased Name, "msomaterialplastic".
            Return "office.msopresetmaterial.msomaterialplastic"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 2. Across this file's constants the values are -2, 2, 3, 4, 6, 8, 9, 10, 12
            ' and 15, each used once, so no two material constants share a value.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialMetalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialMetal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject is the material type, as for every constant in this file.
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased Name under the "office.msopresetmaterial" prefix.
            Return "office.msopresetmaterial.msomaterialmetal"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Parameterless uses only; a call with arguments is not handled by this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 3. Tracing a bare use: CanHandle returns True, Execute builds the integer
            ' result, stores it, sets resolved and returns the same object.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialTranslucentPowderResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialTranslucentPowder"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The key follows the same rule, lower-casing the full Name
            ' "msoMaterialTranslucentPowder".
            Return "office.msopresetmaterial.msomaterialtranslucentpowder"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 9, the same integer msoTextEffect10Resolver produces; the two declare
            ' different subject types, the material type here and the text-effect type there.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialWarmMatteResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialWarmMatte"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Dotted key built from the type prefix and the lower-cased Name.
            Return "office.msopresetmaterial.msomaterialwarmmatte"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 8; the value is a literal in Execute and is not taken from any other member.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(8)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialSoftMetalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialSoftMetal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Type prefix followed by the lower-cased Name.
            Return "office.msopresetmaterial.msomaterialsoftmetal"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 15, the largest value among the material constants.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(15)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))>
Public Class msoMaterialWireFrameResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' One WellKnown action, the same shape as every other constant resolver.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialWireFrame"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The key lower-cases the capital F in "msoMaterialWireFrame", giving
            ' "msomaterialwireframe".
            Return "office.msopresetmaterial.msomaterialwireframe"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 4. A bare use on a material subject ends with accessor.resolved True and this
            ' integer in accessor.result.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialSoftEdgeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialSoftEdge"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased Name under the type prefix.
            Return "office.msopresetmaterial.msomaterialsoftedge"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 12, written directly as a literal like the other values here.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(12)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialPowderResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialPowder"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased Name appended to the material prefix.
            Return "office.msopresetmaterial.msomaterialpowder"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 10, the same integer msoTextEffect11Resolver produces under a different
            ' subject type.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class msoMaterialPlastic2Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialPlastic2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The digit in Name carries into the key, giving "msomaterialplastic2".
            Return "office.msopresetmaterial.msomaterialplastic2"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Yields 6; it is an independent literal and is not derived from msoMaterialPlastic's
            ' 2.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#End Region
