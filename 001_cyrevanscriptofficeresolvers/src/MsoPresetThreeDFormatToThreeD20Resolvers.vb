' Defines a set of MEF-exported element resolvers, each of which answers one name with a fixed
' result. Most return a constant integer built by IntegerType.Result for the
' OfficeMsoPresetThreeDFormatType subject, and one does the same for OfficeMsoPresetTextureType.
' MsoPresetThreeDFormatResolver instead maps OfficeType to a value-less Result whose type id is
' the subject those constant resolvers declare. Every resolver's InitializeMetadata adds one
' nested action_noparam to the inherited _actions list. Its CanHandle accepts only accessors with
' no parameters, and its Execute writes result and resolved onto the accessor and returns the
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute is what lets a MEF composition container find this class under the
''' IElementResolver contract. Without it, no import of that contract sees this resolver. Unlike
''' every other resolver here, this one serves the OfficeMsoPresetTextureType subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoTextureWovenMatResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Name holds the mixed-case identifier, while TypeId returns the dotted lowercase Id. They are
    ''' separate literals, so editing one leaves the other unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureWovenMat"
        End Get
    End Property
    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds repeat the ids that action_noparam hands to its base
    ''' constructor. If one side changes, the other must change too, or the resolver and its only
    ''' action disagree on types.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject here is the texture type, not the 3-D format type that the rest of the file
    ''' uses, and Id reflects this with its office.msopresettexture prefix.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can read the id without an instance. TypeId below returns this same
    ''' value, which keeps the static and instance views identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturewovenmat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The key "constant" is shared by every integer-returning resolver in the file. Only
    ''' MsoPresetThreeDFormatResolver uses a different key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Runs the base class's metadata hook and fills the inherited _actions list with exactly one
    ''' action. A second action added here would sit beside action_noparam in that list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The Constant attribute flag is passed through to ElementResolverAction unchanged. Every
        ' integer resolver in this file uses it, while the type resolver uses Default.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    ''' <summary>
    ''' The single action of this resolver. It matches only parameterless access and produces the
    ''' integer 4.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            ' Base constructor arguments are the action name, the attribute flags, the subject
            ' type id and then the result type id. MsoPresetThreeDFormatResolver's action, which
            ' passes OfficeType.Id before OfficeMsoPresetThreeDFormatType.Id, confirms this order.
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Answers True only when the accessor reports zero parameters. Any access that supplies
        ''' arguments gets False, so this action never handles it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 4 with IntegerType.Result and stores it on the accessor before
            ' resolved is set to True, so the flag is raised only after a result exists.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True

            ' Returns the same object just stored on the accessor, so the return value and
            ' accessor.result stay the same instance.
            Return accessor.result

        End Function
    End Class


End Class
''' <summary>
''' Exported like the others. For the OfficeMsoPresetThreeDFormatType subject, it yields -2, the
''' only negative constant in the file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoPresetThreeDFormatMixedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The name differs from the msoThreeD resolvers by having no numeric suffix, and its Id ends
    ''' in msopresetthreedformatmixed.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPresetThreeDFormatMixed"
        End Get
    End Property
    ''' <summary>
    ''' The result is an integer, and the subject is the 3-D format type that
    ''' MsoPresetThreeDFormatResolver produces.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Id follows the office.msopresetthreedformat prefix shared by all the integer resolvers
    ''' below, plus this resolver's lowercase name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresetthreedformat.msopresetthreedformatmixed"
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
    ''' <summary>
    ''' Adds one Constant-flagged action, the same setup as the texture resolver above.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    ''' <summary>
    ''' The nested class shares its name with the other nested actions but is scoped to this
    ''' resolver, so the copies do not clash.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' A zero-parameter access is the only case accepted. Anything else returns False before
        ''' Execute can run.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Stores IntegerType.Result(-2). Because the value is negative, it cannot be confused
            ' with the positive values 1 through 20 that the msoThreeD resolvers return.
            accessor.result = IntegerType.Result(-2)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Maps the OfficeType subject to the OfficeMsoPresetThreeDFormatType type itself rather than to a
''' number. Its result type id equals the subject type id that every msoThreeD resolver and the
''' mixed resolver declare.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoPresetThreeDFormatResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Name is PascalCase here, unlike the lowercase-first names of the constant resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoPresetThreeDFormat"
        End Get
    End Property
    ''' <summary>
    ''' The result type is the 3-D format type, not IntegerType. This is the one resolver in the
    ''' file whose result is not built by IntegerType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Its subject is OfficeType, one level above the subject used by the constant resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Id is the prefix that every msoThreeD Id extends. For example, msoThreeD10Resolver's Id
    ''' is this string followed by ".msothreed10".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresetthreedformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' This is the only ImageKeys value in the file other than "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msopresetthreedformat"
        End Get
    End Property
    ''' <summary>
    ''' Uses ResolverActionAttributes.[Default]. The brackets are needed because Default is a Visual
    ''' Basic keyword. This action is not flagged Constant, unlike every integer action here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.[Default])

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            ' The subject and result order is reversed compared with the constant actions:
            ' OfficeType comes in, and OfficeMsoPresetThreeDFormatType goes out.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetThreeDFormatType.Id)

        End Sub
        ''' <summary>
        ''' Same zero-parameter rule as the constant actions. Passing arguments leaves the access
        ''' unhandled.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Builds a bare Result carrying only a TypeId, with no value. Its TypeId is the
            ' subject type id declared by the integer resolvers in this file.
            accessor.result = New Result With {.TypeId = OfficeMsoPresetThreeDFormatType.Id}
            ' The resolved flag is set after result is assigned, the same order every Execute here
            ' follows.
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class
End Class
''' <summary>
''' Returns 10 for the 3-D format subject. In every msoThreeD resolver, the integer equals the
''' numeric suffix of Name, so msoThreeD10 gives 10.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD10Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The name's suffix, the Id's suffix and the literal passed to IntegerType.Result in Execute
    ''' are all the same number. Keep all three in step when editing.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD10"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercase form of Name, appended to the prefix from
            ' MsoPresetThreeDFormatResolver.Id.
            Return "office.msopresetthreedformat.msothreed10"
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
    ''' <summary>
    ''' One Constant action, set up exactly like the other integer resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Returns False for any access that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 10.
            accessor.result = IntegerType.Result(10)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 11 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD11Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD11"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id ends in msothreed11, matching the name's suffix.
            Return "office.msopresetthreedformat.msothreed11"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action is added to _actions.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Only parameterless access is handled.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 11, matching the suffix of Name.
            accessor.result = IntegerType.Result(11)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 12 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD12Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD12"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed12 matches Name.
            Return "office.msopresetthreedformat.msothreed12"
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
    Protected Overrides Sub InitializeMetadata()

        ' One Constant-flagged action, with subject and result ids the same as ResultTypeIds and
        ' SubjectTypeIds above.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Accepts only an accessor whose Has0Params is true.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 12.
            accessor.result = IntegerType.Result(12)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 13 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD13Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD13"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed13 matches Name.
            Return "office.msopresetthreedformat.msothreed13"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Declines any access that supplies parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 13, then marks the accessor resolved.
            accessor.result = IntegerType.Result(13)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 14 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD14Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD14"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed14 matches Name.
            Return "office.msopresetthreedformat.msothreed14"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Accepts only the zero-parameter case.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 14.
            accessor.result = IntegerType.Result(14)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 15 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD15Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD15"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed15 matches Name.
            Return "office.msopresetthreedformat.msothreed15"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' True only when Has0Params holds.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 15.
            accessor.result = IntegerType.Result(15)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 16 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD16Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD16"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed16 matches Name.
            Return "office.msopresetthreedformat.msothreed16"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Parameterised access is rejected here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 16.
            accessor.result = IntegerType.Result(16)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 17 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD17Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD17"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed17 matches Name.
            Return "office.msopresetthreedformat.msothreed17"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Handles only accessors without parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 17.
            accessor.result = IntegerType.Result(17)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 18 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD18Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD18"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed18 matches Name.
            Return "office.msopresetthreedformat.msothreed18"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Only the zero-parameter form is handled.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 18.
            accessor.result = IntegerType.Result(18)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 19 for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD19Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD19"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed19 matches Name.
            Return "office.msopresetthreedformat.msothreed19"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' False whenever parameters are present.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 19.
            accessor.result = IntegerType.Result(19)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class
End Class
''' <summary>
''' Returns 1 for the 3-D format subject. The classes are not in numeric order: msoThreeD1 comes
''' after msoThreeD19 and before msoThreeD20.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD1Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD1"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed1 is a prefix of msothreed10 through msothreed19. Any code
            ' comparing these ids by prefix rather than by equality would match several of them.
            Return "office.msopresetthreedformat.msothreed1"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Accepts only a parameterless accessor.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 1, the smallest msoThreeD value.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 20, the largest value in the file, for the 3-D format subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD20Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD20"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed20 matches Name.
            Return "office.msopresetthreedformat.msothreed20"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Parameterised access falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 20.
            accessor.result = IntegerType.Result(20)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

End Class
''' <summary>
''' Returns 2 for the 3-D format subject. Together with msoThreeD1 and msoThreeD10 through
''' msoThreeD20, the values cover 1, 2 and 10 to 20, with no resolvers for 3 to 9 in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoThreeD2Resolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThreeD2"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix msothreed2 matches Name and is a prefix of msothreed20.
            Return "office.msopresetthreedformat.msothreed2"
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
    Protected Overrides Sub InitializeMetadata()

        ' A single Constant action, the last one registered in this file.
        Dim a1 As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(a1)

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("noparam", attributes, OfficeMsoPresetThreeDFormatType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Like every action here, it handles only a zero-parameter access.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.Has0Params) Then
                Return True
            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps the literal 2.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True

            ' Hands back the stored result so that the caller and the accessor hold the same
            ' object.
            Return accessor.result

        End Function
    End Class

End Class
