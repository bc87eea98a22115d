Imports cyrevan.script.common


''' <summary>
''' Each resolver is found only through this MEF export of IElementResolver; without the
''' attribute the class is left out of composition.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDTraditionalChineseResolver : Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the one action this constant has, created with the Session attribute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' InitializeMetadata is an override, so the base class decides when it runs; this body
        ' only builds the action. The unqualified action_noparam binds to this class's own nested
        ' type, not to the same-named type in any other resolver in the file, because names
        ' resolve to the enclosing class first.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        ' _actions is inherited from AbstractOfficeResolver. After this call it holds one entry,
        ' so a call that the zero-argument check rejects finds no other action in this resolver to
        ' fall back on.
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name scripts use, in the Office enumeration spelling. Id below is a
            ' separate, lowercased and prefixed key, so renaming one does not rename the
            ' other.
            Return "msoLanguageIDTraditionalChinese"
        End Get
    End Property
    ''' <summary>
    ''' The result is a plain integer rather than the language-ID type. It must match the result
    ''' type passed to the action constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Referencing IntegerType.Id rather than writing its text keeps this in step with that
            ' type's key, provided the action constructor below uses the same property.
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The constant hangs off the MsoLanguageID type. It must match the subject type passed to
    ''' the action constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    ''' <summary>
    ''' Nested in each resolver, so every class has its own action type even though each copy is
    ''' named action_noparam and registered as "noparam".
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        ''' <summary>
        ''' Only the attributes come from the caller; the action name and both type ids are fixed
        ''' inside, so every instance of this class is built with the same name and types.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids here repeat SubjectTypeIds and ResultTypeIds of
            ' the enclosing class; keep both places in step.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' resolver, scope and context are accepted to fit the override but never read; the
        ''' decision rests on accessor alone, and a null accessor would raise on the member access
        ''' rather than return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a call with no arguments matches. With any argument this returns False, and
            ' this action does not resolve the constant.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute neither checks nor reads the arguments; the zero-argument rule lives only in
        ''' CanHandle.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The literal is a Windows language ID: the low 10 bits hold the primary language
            ' and the bits above hold the sublanguage. 1028 is 0x0404, primary 0x04 with
            ' sublanguage 1. Other Chinese variants share the 0x04 part, so a neighbouring
            ' value here would still be a valid, wrong language.
            Dim rr As Result = IntegerType.Result(1028)
            ' The result is stored on the accessor and flagged resolved before it is returned,
            ' so the caller gets the same object from the return value and from the accessor.
            accessor.result = rr
            ' Set after result, so resolved is never True here without the new value already
            ' in place.
            accessor.resolved = True
            ' Returning accessor.result rather than rr hands back whatever the accessor now holds,
            ' which is the rr just assigned above.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Shared, so the key can be read without an instance; TypeId returns this same value. It
    ''' is "office.msolanguageid." followed by Name in lower case, e.g.
    ''' msoLanguageIDTraditionalChinese gives
    ''' office.msolanguageid.msolanguageidtraditionalchinese.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' A constant literal: nothing is lowercased or joined at run time, so Id and TypeId
            ' hand out identical text on every read.
            Return "office.msolanguageid.msolanguageidtraditionalchinese"
        End Get
    End Property
    ''' <summary>
    ''' The instance override forwards to the Shared Id, so code holding an IElementResolver and
    ''' code naming the class directly get the same key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every language constant here uses the same "constant" image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Same shape as the Traditional Chinese resolver above: one export, one zero-argument action, an
''' integer result on the MsoLanguageID subject; only Name, Id and the literal in Execute differ.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDTsongaResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Resolves to msoLanguageIDTsongaResolver.action_noparam; copying this class to add a
        ' language copies the nested type with it, so each copy builds its own action.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Lowercasing this name and putting office.msolanguageid. in front gives the Id string
            ' further down.
            Return "msoLanguageIDTsonga"
        End Get
    End Property
    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds each return one id, and these are the same two ids passed
    ''' as the last constructor arguments of the nested action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An empty argument list is the only condition tested; with one or more arguments the
            ' action declines and Execute is not reached through this check.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1073 is 0x0431, primary 0x31 with sublanguage 1. Tsonga, Tswana, Venda and Xhosa
            ' sit at consecutive primaries 0x31 to 0x34 (1073 to 1076), so an off-by-one here
            ' yields another real language rather than an error.
            Dim rr As Result = IntegerType.Result(1073)
            ' Storing the Result on the accessor lets a caller that reads accessor.result
            ' afterwards see this value without keeping the return value.
            accessor.result = rr
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDTsonga lowercased is msolanguageidtsonga; with the
            ' office.msolanguageid. prefix that is exactly this text.
            Return "office.msolanguageid.msolanguageidtsonga"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Kept as a one-line forward so the key lives in a single place per class.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported as IElementResolver like its neighbours; composition sees each class as a separate
''' export even though their members mirror one another.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDTswanaResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' This class declares no fields of its own; the inherited _actions list, holding this one
        ' action, is all it registers.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Differs from the Tsonga name by two letters while the codes differ by one (1074
            ' against 1073), so a slip when copying between these classes gives a plausible but
            ' wrong pair.
            Return "msoLanguageIDTswana"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids must stay equal to SubjectTypeIds
            ' (OfficeMsoLanguageIDType.Id) and ResultTypeIds (IntegerType.Id) of the enclosing
            ' msoLanguageIDTswanaResolver.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the whole test; argument names and types are never examined here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1074 is 0x0432, primary 0x32 with sublanguage 1, one above Tsonga.
            Dim rr As Result = IntegerType.Result(1074)
            accessor.result = rr
            accessor.resolved = True
            ' The return value and accessor.result are the same Result object at this point.
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' office.msolanguageid. plus msolanguageidtswana, the lowercased Name.
            Return "office.msolanguageid.msolanguageidtswana"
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
End Class

''' <summary>
''' Another export with the same contract; adding or removing one of these classes changes the set
''' of IElementResolver exports by exactly one.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDTurkishResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Created with ResolverActionAttributes.Session, the same attribute every resolver in this
        ' file passes.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Turkish (1055) sits numerically below Tsonga (1073) and Tswana (1074) although it
            ' follows them alphabetically, so the class order in this file says nothing about
            ' numeric order.
            Return "msoLanguageIDTurkish"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The literal "noparam" is the action's name, shared by every resolver here; the
            ' enclosing class, not this name, keeps the actions apart.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True only when the accessor reports no parameters; this method has no other return
            ' True path.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1055 is 0x041F, primary 0x1F with sublanguage 1.
            Dim rr As Result = IntegerType.Result(1055)
            accessor.result = rr
            ' Set after result, matching every other Execute in this file, so resolved never
            ' signals True with the Result still unset.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDTurkish lowercased and prefixed gives this key.
            Return "office.msolanguageid.msolanguageidturkish"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returns the Shared Id, so the two can never disagree for this class.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Turkmen follows the same pattern; its value 1090 sits far above Turkish at 1055.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDTurkmenResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Built fresh each time InitializeMetadata runs; no action instance is shared between
        ' resolvers.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name and Id differ only by case and the prefix; Name keeps the mixed-case Office
            ' spelling.
            Return "msoLanguageIDTurkmen"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    ''' <summary>
    ''' Nested per resolver, so this action_noparam is msoLanguageIDTurkmenResolver.action_noparam.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters required; the check is identical to its neighbours', so only the
            ' literal in Execute distinguishes this action's output.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1090 is 0x0442, primary 0x42 with sublanguage 1; Turkish and Turkmen have
            ' similar names but far-apart codes.
            Dim rr As Result = IntegerType.Result(1090)
            ' The result is written to the accessor before resolved is set.
            accessor.result = rr
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' Equal to office.msolanguageid. followed by msolanguageidturkmen, the lowercased
            ' Name.
            Return "office.msolanguageid.msolanguageidturkmen"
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
End Class

''' <summary>
''' Exported like the others; Ukrainian maps to 1058 in Execute below.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDUkrainianResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' One action with the Session attribute; _actions holds nothing else for this resolver
        ' after this call.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The script-facing name; the Id key below is separate and in lower case.
            Return "msoLanguageIDUkrainian"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A plain integer id, the same one passed as the action's result type.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Both type ids mirror SubjectTypeIds and ResultTypeIds above; changing one without
            ' the other leaves the action and the resolver declaring different types.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' No arguments means True; anything else falls through to False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1058 is 0x0422, primary 0x22 with sublanguage 1.
            Dim rr As Result = IntegerType.Result(1058)
            accessor.result = rr
            ' Flags the accessor as resolved once the Result is stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDUkrainian lowercased, with the office.msolanguageid. prefix.
            Return "office.msolanguageid.msolanguageidukrainian"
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
End Class

''' <summary>
''' Urdu resolver, same structure; its literal 1056 is two below the Ukrainian value 1058.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDUrduResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' The only action this resolver registers, built with the Session attribute.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' msoLanguageIDUrdu is the shortest name here after msoLanguageIDYi.
            Return "msoLanguageIDUrdu"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' "noparam" names the action; OfficeMsoLanguageIDType.Id and IntegerType.Id set its
            ' subject and result.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params alone decides; scope and context are ignored.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1056 is 0x0420, primary 0x20 with sublanguage 1, only 2 below Ukrainian.
            Dim rr As Result = IntegerType.Result(1056)
            accessor.result = rr
            ' Set after accessor.result so the flag and value agree when observed.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDUrdu lowercased and prefixed gives
            ' office.msolanguageid.msolanguageidurdu.
            Return "office.msolanguageid.msolanguageidurdu"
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
End Class

''' <summary>
''' First of the two Uzbek resolvers; the pair differ in Name, Id and the sublanguage bits of the
''' literal, and share everything else.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDUzbekCyrillicResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Same single Session action as every resolver here.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Cyrillic and Latin are separate constants with their own names and Ids; their
            ' codes share only the primary language.
            Return "msoLanguageIDUzbekCyrillic"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The Cyrillic and Latin variants hang off the same subject type; only the returned
            ' integer separates them.
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Identical to the Latin variant's constructor; the nested types differ only by their
            ' enclosing class.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero arguments required; a caller cannot pass a script choice as an argument here,
            ' because the script is fixed by which resolver runs.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 2115 is 0x0843, built as (2 << 10) Or &H43: primary language 0x43 in the low 10
            ' bits and sublanguage 2 above them. The Latin variant below shares the primary
            ' part and differs only in the sublanguage bits.
            Dim rr As Result = IntegerType.Result(2115)
            accessor.result = rr
            ' resolved follows result, as in the other Execute methods.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' The key keeps the script variant in it, so the two Uzbek Ids stay distinct.
            Return "office.msolanguageid.msolanguageiduzbekcyrillic"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Forwards to the Shared Id, which keeps "cyrillic" in the key.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Latin Uzbek resolver; built the same way as the Cyrillic one above it.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDUzbekLatinResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' One action, Session attribute, added to the inherited list.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Must differ from msoLanguageIDUzbekCyrillic, since the two are separate constants
            ' with distinct values.
            Return "msoLanguageIDUzbekLatin"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids here match this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the no-argument form is handled.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1091 is 0x0443, built as (1 << 10) Or &H43. Only the sublanguage separates it
            ' from the Cyrillic value 2115, so swapping the two literals still gives valid IDs
            ' for the wrong script.
            Dim rr As Result = IntegerType.Result(1091)
            accessor.result = rr
            ' Marks the accessor resolved with the Latin value now stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDUzbekLatin lowercased and prefixed; distinct from the Cyrillic key by
            ' its last word.
            Return "office.msolanguageid.msolanguageiduzbeklatin"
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
End Class

''' <summary>
''' Venda resolver; its literal 1075 lies between Tswana (1074) and Xhosa (1076).
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDVendaResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Session attribute, one action, as elsewhere.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Appears between Uzbek and Vietnamese alphabetically, but its code belongs to the
            ' 1073 to 1076 run with Tsonga, Tswana and Xhosa.
            Return "msoLanguageIDVenda"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Fixed name and type ids; only attributes vary between callers.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' With no parameters this returns True; otherwise False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1075 is 0x0433, primary 0x33 with sublanguage 1, between Tswana and Xhosa.
            Dim rr As Result = IntegerType.Result(1075)
            accessor.result = rr
            ' resolved goes True only after the Result is written.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDVenda lowercased with the prefix.
            Return "office.msolanguageid.msolanguageidvenda"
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
End Class

''' <summary>
''' Vietnamese resolver, same single-action structure.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDVietnameseResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' The action list receives one entry here.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The Office enumeration spelling used by scripts.
            Return "msoLanguageIDVietnamese"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Type ids repeat this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the sole gate.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1066 is 0x042A, primary 0x2A with sublanguage 1.
            Dim rr As Result = IntegerType.Result(1066)
            accessor.result = rr
            ' Set after the value so the accessor is never flagged resolved with an old result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDVietnamese lowercased and prefixed.
            Return "office.msolanguageid.msolanguageidvietnamese"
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
End Class

''' <summary>
''' Welsh resolver; value 1106 in Execute.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDWelshResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' One Session action built and stored.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Scripts refer to the constant by this mixed-case name.
            Return "msoLanguageIDWelsh"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Same constructor arguments as every nested action in this file.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument count other than zero is declined.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1106 is 0x0452, primary 0x52 with sublanguage 1.
            Dim rr As Result = IntegerType.Result(1106)
            accessor.result = rr
            ' Flags the accessor once the value is stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDWelsh lowercased with the office.msolanguageid. prefix.
            Return "office.msolanguageid.msolanguageidwelsh"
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
End Class

''' <summary>
''' Xhosa resolver, the last of the 1073 to 1076 group; a neighbour's value here would still be
''' accepted as an integer.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDXhosaResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Adds the single Session action.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name used by scripts; Id below is its lowercased, prefixed form.
            Return "msoLanguageIDXhosa"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result match the enclosing class's type id properties.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters only.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1076 is 0x0434, primary 0x34 with sublanguage 1, the last of the four
            ' consecutive southern African codes.
            Dim rr As Result = IntegerType.Result(1076)
            accessor.result = rr
            ' resolved set after result, as in the other resolvers.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDXhosa lowercased and prefixed gives this key.
            Return "office.msolanguageid.msolanguageidxhosa"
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
End Class

''' <summary>
''' Yiddish resolver; not the same constant as msoLanguageIDYi below, and the two return different
''' integers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDYiddishResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' One Session action, stored in the inherited list.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The full word Yiddish; the Yi resolver's name is a prefix of this one, so a search
            ' by prefix matches both.
            Return "msoLanguageIDYiddish"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Constructor arguments identical to the Yi resolver's nested action.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a call with no arguments passes.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1085 is 0x043D, primary 0x3D with sublanguage 1; not to be confused with the Yi
            ' value 1144 below.
            Dim rr As Result = IntegerType.Result(1085)
            accessor.result = rr
            ' resolved follows the stored Result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDYiddish lowercased and prefixed.
            Return "office.msolanguageid.msolanguageidyiddish"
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
End Class

''' <summary>
''' Yi resolver; same structure as Yiddish, different Name, Id and value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDYiResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Adds the one Session action.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name is msoLanguageIDYi, not Yiddish; the Id below follows it.
            Return "msoLanguageIDYi"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Same subject and result ids as every action in this file.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-argument check, identical to the Yiddish action's.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1144 is 0x0478, primary 0x78 with sublanguage 1. Yi and Yiddish have close names
            ' but unrelated codes (1144 and 1085), so check the class name before copying a
            ' value.
            Dim rr As Result = IntegerType.Result(1144)
            accessor.result = rr
            ' Marks the accessor resolved after storing 1144's Result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDYi lowercased and prefixed; the Yiddish key extends this text, so
            ' lookups must compare whole keys.
            Return "office.msolanguageid.msolanguageidyi"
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
End Class

''' <summary>
''' Yoruba resolver, the last in this file; its value 1130 sits below Yi's 1144.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLanguageIDYorubaResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' One Session action, as in every class above.
        Dim a As New action_noparam(ResolverActionAttributes.Session)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Script-facing name in the Office spelling.
            Return "msoLanguageIDYoruba"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Name and type ids fixed; attributes come from InitializeMetadata.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' No parameters gives True, any other call False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 1130 is 0x046A, primary 0x6A with sublanguage 1.
            Dim rr As Result = IntegerType.Result(1130)
            accessor.result = rr
            ' resolved is set after the value, as in the other resolvers.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Shared ReadOnly Property Id() As String
        Get
            ' msoLanguageIDYoruba lowercased, with the office.msolanguageid. prefix.
            Return "office.msolanguageid.msolanguageidyoruba"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Forwards to the Shared Id for this class.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The same "constant" image key every resolver in the file returns.
            Return "constant"
        End Get
    End Property
End Class
