' Defines sixteen resolvers that each expose one named encoding constant as a fixed integer. Every
' class is exported through MEF under the IElementResolver contract, so a composition container
' can pick it up without explicit registration. Its InitializeMetadata puts a single nested
' action_noparam into the inherited _actions list. That action's CanHandle accepts only accessors
' with zero parameters, and its Execute wraps the class's literal integer in an IntegerType
' result, stores it on the accessor and flags the accessor resolved. The classes share no state;
' each pairs an OfficeMsoEncodingType subject with an IntegerType result and a lowercase dotted Id
' derived from its Name.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute with the IElementResolver contract is what lets a composition container
''' find this class by reflection; without it the resolver would not be among the imported
''' IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88593Latin3Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the only action this resolver offers; the only0param attribute handed to the
    ''' action matches the Has0Params test its CanHandle performs, so metadata and runtime check
    ''' describe the same rule.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    ''' <summary>
    ''' The mixed-case name is the source of Id below: lowercased and prefixed with
    ''' office.msoencoding., it gives office.msoencoding.msoencodingiso88593latin3, a pattern every
    ''' resolver in this file follows.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88593Latin3"
        End Get
    End Property

    ''' <summary>
    ''' Must stay equal to the result type id that action_noparam passes to its base constructor,
    ''' since Execute builds its value through IntegerType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the subject type id given to the action's base constructor; changing one without the
    ''' other would make the resolver and its action describe different subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the identifier can be read without creating an instance; TypeId below returns this
    ''' same value, keeping the static and instance views identical.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoencoding.msoencodingiso88593latin3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns the same key, "constant", which matches their behaviour
    ''' of yielding a fixed value.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested inside its resolver, so each resolver's action_noparam is a separate type even though
    ''' all sixteen carry the same name.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments in order: action name "noparam", the attributes chosen in
            ' InitializeMetadata, the subject type id and the result type id.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The answer depends only on the accessor; resolver, scope and context are ignored. An
        ''' access with one or more arguments gets False here, so this action never claims it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads no input at all: every call builds a fresh IntegerType result holding 28593, so
        ''' the outcome is the same whatever scope or context is passed.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim encodingResult As Result = IntegerType.Result(28593)
            ' The value is placed on the accessor before the resolved flag is raised, so the
            ' accessor is never marked resolved while result still holds an earlier value.
            accessor.result = encodingResult
            accessor.resolved = True
            ' Returns the field just assigned rather than the local, but both refer to the same
            ' Result object, so caller and accessor see one instance.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Exported exactly like the Latin3 resolver above; only Name, Id and the integer in Execute differ
''' between these classes.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88594BalticResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action is enough because this constant takes no arguments; any access with parameters
    ''' finds no action in _actions that accepts it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88594Baltic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example of the Id rule: msoEncodingISO88594Baltic lowercased is
            ' msoencodingiso88594baltic, and the office.msoencoding. prefix completes it.
            Return "office.msoencoding.msoencodingiso88594baltic"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the whole test; the If/Else simply returns that flag's value.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute does not check Has0Params itself, so the zero-parameter rule lives only in
        ''' CanHandle; called directly, it would still return 28594.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim encodingResult As Result = IntegerType.Result(28594)
            ' Writing to accessor.result and accessor.resolved is how the outcome is handed back
            ' through the accessor, in addition to the return value.
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Third of the ISO 8859 family exported here; the class carries no fields, so instances differ
''' only by type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88595CyrillicResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with only0param, the same attribute every resolver in this file
        ' uses.
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88595Cyrillic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase form of the Name above, under the same office.msoencoding. prefix as the
            ' other resolvers.
            Return "office.msoencoding.msoencodingiso88595cyrillic"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns False for any accessor carrying parameters, so a call with arguments cannot
        ''' reach this resolver's Execute through this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 28595 follows the digit pattern of the ISO 8859 names here: 88593 gives 28593, 88594
            ' gives 28594, 88595 gives 28595.
            Dim encodingResult As Result = IntegerType.Result(28595)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Exported for MEF discovery like its neighbours; the export needs no metadata beyond the contract
''' type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88596ArabicResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88596Arabic"
        End Get
    End Property

    ''' <summary>
    ''' Result is always an integer for these resolvers, matching IntegerType.Result in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Keeps the same lowercase-plus-prefix shape, so lookups keyed by Id and by lowercased
            ' Name agree.
            Return "office.msoencoding.msoencodingiso88596arabic"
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
            ' Subject and result ids passed here must match SubjectTypeIds and ResultTypeIds of
            ' the enclosing resolver.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Follows the ISO 8859 digit pattern: name digit 6 gives 28596.
            Dim encodingResult As Result = IntegerType.Result(28596)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Another stateless constant resolver; nothing in it depends on the other classes in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88597GreekResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88597Greek"
        End Get
    End Property

    ''' <summary>
    ''' Type id of the produced value; keep it aligned with the IntegerType call in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Example: msoEncodingISO88597Greek becomes
            ' office.msoencoding.msoencodingiso88597greek.
            Return "office.msoencoding.msoencodingiso88597greek"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the parameter count is inspected; which element or scope is involved makes no
        ''' difference.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Digit 7 in the name gives 28597 under the same ISO 8859 pattern.
            Dim encodingResult As Result = IntegerType.Result(28597)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Shares the ISO 8859-8 digits with msoEncodingISO88598HebrewResolver but is a distinct resolver
''' with its own Name, Id and value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88598HebrewLogicalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88598HebrewLogical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Differs from the plain Hebrew resolver's Id only by the trailing logical, so the two
            ' never collide.
            Return "office.msoencoding.msoencodingiso88598hebrewlogical"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter gate as the other actions; an accessor with arguments is refused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 38598, whereas msoEncodingISO88598HebrewResolver returns 28598, so the two
            ' Hebrew constants yield different integers.
            Dim encodingResult As Result = IntegerType.Result(38598)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Exported like the others; it sits beside the HebrewLogical resolver with a different Name and
''' value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88598HebrewResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88598Hebrew"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id without the logical suffix, keeping it apart from the HebrewLogical Id.
            Return "office.msoencoding.msoencodingiso88598hebrew"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Rejects parameterised accesses the same way the sibling actions do.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 28598 follows the ISO 8859 digit pattern, 10000 below the 38598 of the HebrewLogical
            ' resolver.
            Dim encodingResult As Result = IntegerType.Result(28598)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Last of the ISO 8859 resolvers in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingISO88599TurkishResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingISO88599Turkish"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name under the common office.msoencoding. prefix.
            Return "office.msoencoding.msoencodingiso88599turkish"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params decides alone; resolver and scope play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Digit 9 in the name gives 28599, closing the 28593 to 28599 run.
            Dim encodingResult As Result = IntegerType.Result(28599)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Auto-detect variant; structurally identical to the fixed-encoding resolvers, differing only in
''' its literal.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingJapaneseAutoDetectResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingJapaneseAutoDetect"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Example of the Id rule for a longer name: msoEncodingJapaneseAutoDetect becomes
            ' msoencodingjapaneseautodetect after the prefix.
            Return "office.msoencoding.msoencodingjapaneseautodetect"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a bare reference with no arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 50932 is 50000 above the 932 returned by the ShiftJIS resolver; the Korean pair, 949
            ' and 50949, shows the same offset.
            Dim encodingResult As Result = IntegerType.Result(50932)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Exported as an IElementResolver like every class here.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingJapaneseShiftJISResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingJapaneseShiftJIS"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase mirror of the Name, as for every resolver in this file.
            Return "office.msoencoding.msoencodingjapaneseshiftjis"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Refuses any accessor carrying parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 932, the smallest value in this file apart from 949 and 1361.
            Dim encodingResult As Result = IntegerType.Result(932)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' KOI8 pair starts here; the R and U resolvers differ only in Name, Id and literal.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingKOI8RResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingKOI8R"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Name msoEncodingKOI8R lowercases to msoencodingkoi8r, giving this Id.
            Return "office.msoencoding.msoencodingkoi8r"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters is the only accepted shape for this constant.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 20866 here and 21866 in the KOI8U resolver differ by exactly 1000.
            Dim encodingResult As Result = IntegerType.Result(20866)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Second of the KOI8 pair.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingKOI8UResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingKOI8U"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Differs from the KOI8R Id only in its final letter.
            Return "office.msoencoding.msoencodingkoi8u"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same parameter-count gate as the KOI8R action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 21866 is 1000 above the KOI8R value of 20866.
            Dim encodingResult As Result = IntegerType.Result(21866)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Korean auto-detect variant, parallel to the Japanese one.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingKoreanAutoDetectResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingKoreanAutoDetect"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Built from the Name by the same lowercase-and-prefix rule.
            Return "office.msoencoding.msoencodingkoreanautodetect"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only an accessor with no parameters passes.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 50949 is 50000 above the 949 of msoEncodingKoreanResolver, matching the Japanese
            ' pair's offset.
            Dim encodingResult As Result = IntegerType.Result(50949)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' One of three Korean resolvers here, each with its own value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingKoreanJohabResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingKoreanJohab"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Distinct Id from the plain Korean and auto-detect resolvers thanks to the johab
            ' suffix.
            Return "office.msoencoding.msoencodingkoreanjohab"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameters cause rejection here as in every action of this file.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 1361, unrelated by any offset to the other two Korean values, 949 and 50949.
            Dim encodingResult As Result = IntegerType.Result(1361)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Plain Korean resolver; the other two Korean resolvers add suffixes to the same base name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingKoreanResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingKorean"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shortest Korean Id; the johab and autodetect Ids extend it.
            Return "office.msoencoding.msoencodingkorean"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Mirrors the other actions: True only for a parameterless accessor.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 949 is the base from which the Korean auto-detect value, 50949, is 50000 higher.
            Dim encodingResult As Result = IntegerType.Result(949)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Last resolver in this file; adding another means copying this shape with a new Name, Id and
''' literal.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoEncodingMacArabicResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.only0param)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingMacArabic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' msoEncodingMacArabic lowercased under the prefix gives this Id.
            Return "office.msoencoding.msoencodingmacarabic"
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
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless access only, like all sixteen actions here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 10004; the ISO 8859 Arabic resolver returns 28596, so the two Arabic
            ' constants differ.
            Dim encodingResult As Result = IntegerType.Result(10004)
            accessor.result = encodingResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
