Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets MEF discover this class as an IElementResolver. Without it the
''' constant is never offered to scripts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigLegacyHarsh3Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Fills the inherited _actions list. The New below binds to the action_noparam nested in this
    ''' class, because Visual Basic finds a nested type of the enclosing class first, so each
    ''' resolver in this file uses its own action even though they all share one name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' One action only: the constant takes no arguments and is registered as a Method.
        Dim action_noparam_6 As New action_noparam(ResolverActionAttributes.Method)
        ' The numeric suffix on this local name differs from class to class and has no effect on
        ' behaviour; only the object added to _actions matters.
        _actions.Add(action_noparam_6)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name is the identifier scripts use. Id below is its lower-cased form under the
            ' group prefix.
            Return "msoLightRigLegacyHarsh3"
        End Get
    End Property

    ''' <summary>
    ''' The integer result type here must match the IntegerType.Id that the nested action passes to
    ''' its base constructor, and IntegerType.Result in Execute wraps the value in that same type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the light-rig group type, so this constant is resolved from
            ' MsoLightRigType and not from the office root.
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Must equal the group Id "office.msolightrigtype", a dot and the lower-cased
            ' Name; TypeId returns this same string.
            Return "office.msolightrigtype.msolightriglegacyharsh3"
        End Get
    End Property

    ''' <summary>
    ''' TypeId only reads the shared Id, so the instance and the type report one string and each
    ''' class holds the literal in one place.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shared image key for all constant members, as opposed to the group's own key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' CanHandle looks only at the accessor's parameter count, and Execute only writes to the
    ''' accessor; neither uses the resolver, scope or context arguments it is given.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat the resolver's SubjectTypeIds and
            ' ResultTypeIds. Keep both places equal when either one changes.
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare access with no parameters is accepted; an access with any arguments
            ' is declined by this action.
            If accessor.Has0Params Then Return True
            ' Reached whenever Has0Params is False, for example when an access passes one or more
            ' arguments after the constant name.
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value of this constant. Harsh3 and Harsh4 give 11 and 12, while Normal1 to
            ' Normal4 give 5 to 8, so the values do not follow the order of the names.
            ' Changing a value changes what every script reading this name gets.
            Dim retVal As Object = 11

            ' The boxed integer is wrapped as an integer-typed result and stored on the
            ' accessor. The accessor is also marked resolved, and the same stored object is
            ' returned.
            accessor.result = IntegerType.Result(retVal)
            ' resolved is set only after result already holds the wrapped value, so on this path
            ' the flag is not True while result is still unset.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Same pattern as the other constants: exported through MEF, one parameterless Method action,
''' integer result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigLegacyHarsh4Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The same single Method action as Harsh3. This New resolves to
    ''' msoLightRigLegacyHarsh4Resolver.action_noparam, the class nested just below, not to Harsh3's
    ''' class of the same name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_7 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_7)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts must write this exact spelling; the Id below holds its lower-cased form
            ' under the group prefix.
            Return "msoLightRigLegacyHarsh4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the light-rig group type, as for every constant in this file. If it
            ' changes here, the matching argument in the action's constructor has to change with
            ' it.
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Made from the group Id office.msolightrigtype, a dot and the lower-cased Name:
            ' msoLightRigLegacyHarsh4 becomes msolightriglegacyharsh4.
            Return "office.msolightrigtype.msolightriglegacyharsh4"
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
    ''' Same shape as Harsh3's action but a separate type,
    ''' msoLightRigLegacyHarsh4Resolver.action_noparam, so editing one action does not change the
    ''' other.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a bare access; any access with arguments falls to the False return
            ' below.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 12, one above Harsh3 (11).
            Dim retVal As Object = 12

            ' The 12 is boxed into the Object variable and handed to IntegerType.Result. The
            ' accessor stores and returns the wrapped result, not the raw 12.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported like its siblings; only the Name, Id and value in Execute differ between these
''' classes.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigLegacyNormal1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Method action again; Normal1 differs from Harsh3 and Harsh4 only in its Name, its Id and
    ''' the value 5.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_8 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_8)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-casing this name gives msolightriglegacynormal1, which is the last segment of
            ' the Id below.
            Return "msoLightRigLegacyNormal1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Keep this literal in step with Name. Renaming the constant means editing both
            ' strings, because nothing derives one from the other.
            Return "office.msolightrigtype.msolightriglegacynormal1"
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
    ''' The nested action is registered through InitializeMetadata above; it takes its subject and
    ''' result ids from its own constructor, not from the outer properties.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A zero-parameter check is the only test; the constant's value plays no part in
            ' whether the action accepts.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 5, the lowest positive value in this group; Normal2 to Normal4
            ' follow as 6, 7 and 8.
            Dim retVal As Object = 5

            ' The same three steps as its siblings: wrap 5 as an integer result, mark the accessor
            ' resolved, then return the stored object.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Registers this class with MEF as an IElementResolver, as for every constant in this file;
''' without the attribute msoLightRigLegacyNormal2 is not discovered.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigLegacyNormal2Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_9 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_9)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The lower-cased form msolightriglegacynormal2 appears in the Id below, after
            ' office.msolightrigtype and a dot.
            Return "msoLightRigLegacyNormal2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Differs from Normal1's Id only in its final digit, so an edit that copies a sibling
            ' must also change this digit.
            Return "office.msolightrigtype.msolightriglegacynormal2"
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
    ''' A separate nested type scoped to msoLightRigLegacyNormal2Resolver; the New in
    ''' InitializeMetadata above binds to this class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True only for zero parameters; otherwise the action declines and Execute is not
            ' relied on for that access.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 6, one above Normal1.
            Dim retVal As Object = 6

            ' IntegerType.Result(6) produces the integer-typed value that a script reading
            ' msoLightRigLegacyNormal2 receives.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoLightRigLegacyNormal3Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Builds the one Method action for Normal3 from the nested class below and adds it to the
    ''' inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_10 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_10)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This Name and the Id below differ only in case and in the group prefix.
            Return "msoLightRigLegacyNormal3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Made from the group prefix, a dot and msolightriglegacynormal3, the lower-cased
            ' Name.
            Return "office.msolightrigtype.msolightriglegacynormal3"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameter count is the only test, as in every constant's action in this file.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 7, one above Normal2.
            Dim retVal As Object = 7

            ' Wraps 7, marks the accessor resolved and returns the object now held in
            ' accessor.result.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoLightRigLegacyNormal4Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same single Method action; only the Name, the Id and the value 8 set this resolver apart.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_11 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_11)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The last of the four Normal names; together they cover the values 5 to 8 with no
            ' gap.
            Return "msoLightRigLegacyNormal4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-casing msoLightRigLegacyNormal4 and placing it after office.msolightrigtype
            ' and a dot gives this string.
            Return "office.msolightrigtype.msolightriglegacynormal4"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with arguments gets False here, and with it the constant declines.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 8, the last of the Normal run 5 to 8.
            Dim retVal As Object = 8

            ' Wraps 8 as an integer result; the wrapped object, not the boxed 8, is what callers
            ' read from accessor.result.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported like its siblings; this member carries the group's only negative value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigMixedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one Method action, built from the nested class below, for the msoLightRigMixed
    ''' constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_12 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_12)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Unlike the Legacy names, this name has no number suffix; its Id below is simply
            ' msolightrigmixed under the group prefix.
            Return "msoLightRigMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The group prefix, a dot and the lower-cased Name msolightrigmixed.
            Return "office.msolightrigtype.msolightrigmixed"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The same zero-parameter rule applies even though this constant holds a negative
            ' value.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The only negative value in this group; every other member shown is positive,
            ' from 5 to 25.
            Dim retVal As Object = -2

            ' IntegerType.Result receives the boxed -2; the sign is kept in the value stored on
            ' the accessor.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported through MEF as an IElementResolver like the other constants in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigMorningResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_13 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_13)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Morning, Sunrise and Sunset carry the consecutive values 19, 20 and 21.
            Return "msoLightRigMorning"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lower-cased Name msolightrigmorning is placed after office.msolightrigtype and a
            ' dot.
            Return "office.msolightrigtype.msolightrigmorning"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when Has0Params is True; any arguments give False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 19, with Sunrise and Sunset following at 20 and 21.
            Dim retVal As Object = 19

            ' Wraps 19, sets resolved and returns the stored result, in the same order as every
            ' sibling's Execute.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported through MEF; the one action added in InitializeMetadata below comes from the nested
''' class of this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigSoftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_14 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_14)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts refer to the constant by this exact name; the Id below uses its lower-cased
            ' form msolightrigsoft.
            Return "msoLightRigSoft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The group Id MsoLightRigTypeResolver gives as its own prefix, followed by a dot and
            ' msolightrigsoft.
            Return "office.msolightrigtype.msolightrigsoft"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The same bare-access test as every constant's action; no value-specific rule
            ' applies.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 15, between ThreePoint (13) and Morning (19).
            Dim retVal As Object = 15

            ' Wraps 15 as an integer result; among the constants in this file, no value lies
            ' between 13 and 15 or between 15 and 19.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported like its siblings, with one parameterless Method action and an integer result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigSunriseResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_15 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_15)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The middle of the Morning, Sunrise and Sunset run of values 19, 20 and 21.
            Return "msoLightRigSunrise"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The group prefix, a dot and msolightrigsunrise, the lower-cased Name.
            Return "office.msolightrigtype.msolightrigsunrise"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only an access with zero parameters.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 20, one above Morning and one below Sunset.
            Dim retVal As Object = 20

            ' Wraps 20, marks resolved and returns the object stored on the accessor.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported through MEF; apart from Name, Id and the value 21, it matches the other constant
''' resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigSunsetResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_16 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_16)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-casing this name gives msolightrigsunset, the final segment of the Id below.
            Return "msoLightRigSunset"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Keep in step with Name: office.msolightrigtype, a dot, then msolightrigsunset.
            Return "office.msolightrigtype.msolightrigsunset"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' False for any access that passes arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 21.
            Dim retVal As Object = 21

            ' Wraps 21, the top of the 19 to 21 run, then sets resolved and returns the stored
            ' result.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' One Method action for ThreePoint, built from the nested class below.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigThreePointResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_17 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_17)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' ThreePoint has value 13 and TwoPoint has 25, so the values do not follow the numbers
            ' in the names.
            Return "msoLightRigThreePoint"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The group prefix, a dot and msolightrigthreepoint.
            Return "office.msolightrigtype.msolightrigthreepoint"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The same zero-parameter rule as its siblings.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 13, one above Harsh4 (12).
            Dim retVal As Object = 13

            ' Wraps 13, the value just after Harsh4's 12, and stores it on the accessor before
            ' marking it resolved.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Exported through MEF; this constant holds the largest value of the group.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLightRigTwoPointResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_18 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_18)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts use this exact spelling; msolightrigtwopoint in the Id below is its
            ' lower-cased form.
            Return "msoLightRigTwoPoint"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' office.msolightrigtype, a dot and msolightrigtwopoint.
            Return "office.msolightrigtype.msolightrigtwopoint"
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
            MyBase.New("noparam", attributes, OfficeMsoLightRigTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a bare access, like every action in this file.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 25, the highest value in this group.
            Dim retVal As Object = 25

            ' Wraps 25, marks the accessor resolved and returns the stored result.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' The group resolver itself: its TypeId is the prefix of every member Id, and its result type
''' is the subject type of every member.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoLightRigTypeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The group resolver adds exactly one action as well, so it offers one way to be read: a bare
    ''' access on the office root.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registered as a Property, unlike every member constant, which registers its action
        ' as a Method. The group is read without arguments and the members hang off it.
        Dim action_noparam_19 As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam_19)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-casing this name gives msolightrigtype, the second segment of the Id below and
            ' of every member Id.
            Return "MsoLightRigType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' OfficeMsoLightRigTypeType.Id here, in the action's constructor and in the TypeId set
            ' by Execute must stay one string, and each member's SubjectTypeIds uses it too.
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The group sits directly under the office root type, one level above its member
    ''' constants.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Every member Id starts with this string, a dot and the lower-cased member name,
            ' e.g. office.msolightrigtype.msolightrigsoft. Renaming this prefix means renaming
            ' every member Id with it.
            Return "office.msolightrigtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The group has its own image key; all member constants share "constant".
            Return "msolightrigtype"
        End Get
    End Property

    ''' <summary>
    ''' Has the same name as the constants' actions, but this is
    ''' MsoLightRigTypeResolver.action_noparam, with its own subject, its own result and its own
    ''' Execute.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Here the subject is the office root and the result is the light-rig group type,
            ' the reverse of the members, whose subject is the group and whose result is an
            ' integer.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoLightRigTypeType.Id)
        End Sub

        ''' <summary>
        ''' The group is accepted only as a bare access; an access with arguments gets False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Each call creates a new Result and nothing is cached on the resolver, so two accesses
        ''' give two distinct objects with equal TypeId.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The group node carries only a type id and no value. Member constants such as
            ' msoLightRigSoft declare this type as their subject, so a script reaches them
            ' through this result rather than through the office root.
            Dim retVal As New Result
            ' TypeId is the only field set, with the same id the action declared as its result
            ' type, which keeps the declared and actual result in agreement.
            retVal.TypeId = OfficeMsoLightRigTypeType.Id

            ' Unlike the constants, this stores a plain Result and not one from
            ' IntegerType.Result, since the outcome names a type and holds no number.
            accessor.result = retVal
            accessor.resolved = True
            ' Returns the object just stored, so a caller reading accessor.result later gets this
            ' same Result instance.
            Return accessor.result
        End Function
    End Class

End Class
