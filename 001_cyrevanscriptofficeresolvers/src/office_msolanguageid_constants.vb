Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script
Imports System
Imports System.Runtime

''' <summary>
''' MEF finds this class only through this export under the IElementResolver contract. Without the
''' attribute, the constant never reaches the engine, even though the class still compiles.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicKuwaitResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the only action this resolver has. A use of the constant with any parameters
    ''' therefore has no action here that accepts it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		' The action is built with ResolverActionAttributes.STATIC, and its constructor passes
		' that value unchanged to ElementResolverAction. Once this Sub ends, the local name
		' m_noparam is out of scope and the action lives on as the entry added to the inherited
		' _actions list.
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		' This Add is the only place the Sub touches _actions, so this resolver contributes one
		' action_noparam to whatever list the base class keeps. No other member of the class
		' writes to _actions.
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' This is the exact identifier scripts write, so renaming it breaks every script that uses it.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Lowercasing this string gives the tail of Id. For example, msoLanguageIDArabicKuwait
            ' becomes msolanguageidarabickuwait, and after the "office.msolanguageid." prefix that
            ' is exactly the literal Id returns.
            Return "msoLanguageIDArabicKuwait"
        End Get
    End Property

    ''' <summary>
    ''' Must stay the same type id that action_noparam passes as its result type and that Execute
    ''' builds with IntegerType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The property name is plural, but the class supplies one type id. It is the same
            ' IntegerType.Id() in all sixteen resolvers of this file.
            Return IntegerType.Id()
        End Get
    End Property

    ''' <summary>
    ''' Must stay the same type id that action_noparam passes as its subject type, so the resolver
    ''' and its action describe the same element.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Visual Basic lets a parameterless member be called without parentheses. So
            ' OfficeMsoLanguageIDType.Id here and OfficeMsoLanguageIDType.Id() in the action's
            ' constructor read the same member.
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    ''' <summary>
    ''' Built as "office.msolanguageid." plus the lowercased Name. Shared, so it can be read without
    ''' an instance, and TypeId below returns it, so both ways of asking give the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' A literal, not computed from Name at run time. Editing Name therefore leaves this
            ' value as it is, and the two have to be edited together by hand.
            Return "office.msolanguageid.msolanguageidarabickuwait"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id rather than a second literal, so the two can never drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' An unqualified Id inside the class resolves to the Shared property above, so TypeId
            ' reads no instance state and gives the same string for every instance.
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every constant in this file uses the same "constant" image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' One key returned as a plain String, not a collection, even though the property name
            ' is plural.
            Return "constant"
        End Get
    End Property

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The arguments follow the order name, attributes, subject type, result type. The last two
        ''' repeat SubjectTypeIds and ResultTypeIds of the outer class and must change together with
        ''' them.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "noparam" is the action's own name as handed to the base constructor. The subject
            ' and result ids are fixed here, so attributes is the only value the caller can vary;
            ' InitializeMetadata supplies STATIC.
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        ''' <summary>
        ''' Accepts only a bare reference with zero parameters. Any argument at all gives False, and
        ''' Execute is written on that assumption.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the accessor is consulted. resolver, scope and context are part of the
            ' override's signature but are not read anywhere in this method.
            If (accessor.Has0Params()) Then
                Return True
            Else
                ' Reached when the accessor carries one or more parameters, so such a reference is
                ' not claimed by this action.
                Return False
            End If
        End Function

        ''' <summary>
        ''' resolver, scope and context are ignored, so every call yields the same fixed value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value must equal Office's own msoLanguageIDArabicKuwait constant, since scripts
            ' hand it to Office as a language ID. In the Windows LCID layout these IDs use, 13313
            ' = 0x3401 = 13 × 1024 + 1: the low 10 bits (1) are shared by every Arabic entry here,
            ' and only the bits above them differ.
            Dim aresult As Result = IntegerType.Result(13313)
            ' The value is stored on the accessor before resolved is set, so the accessor never
            ' reads as resolved without its result. The same object is then returned.
            accessor.result = aresult
            accessor.resolved = True
            ' The override is declared As Object, so a caller that wants to use the value as a
            ' Result has to convert it back.
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicLebanonResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same two steps as Kuwait's InitializeMetadata. Here action_noparam names
    ''' msoLanguageIDArabicLebanonResolver's own nested class, so each resolver builds its own
    ''' action type, and the sixteen nested classes of the same name do not clash.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased, msoLanguageIDArabicLebanon gives msolanguageidarabiclebanon, the part of Id
    ''' after "office.msolanguageid.".
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicLebanon"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    ''' <summary>
    ''' Differs from the Kuwait Id only after "msolanguageidarabic", and that tail is what keeps the
    ''' two TypeId values apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabiclebanon"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The action name "noparam" is identical in every resolver of this file. It does not by
        ''' itself tell one constant from another; the resolver that owns the action does.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        ''' <summary>
        ''' The same zero-parameter test as the Kuwait action, with resolver, scope and context
        ''' again left unread.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 12289 sits exactly 1024 below Kuwait's 13313 and 2048 above Syria's 10241, so only the
        ''' multiple of 1024 separates these three values.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 12289 = 0x3001 = 12 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(12289)
            accessor.result = aresult
            accessor.resolved = True
            ' As in the other Execute methods, the returned value is read back from
            ' accessor.result after resolved has been set.
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicLibyaResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The action added here carries STATIC and this class's own Execute, which yields 4097. No
    ''' other member of this resolver writes to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' msoLanguageIDArabicLibya lowercased is msolanguageidarabiclibya, the tail of the Id literal
    ''' below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicLibya"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    ''' <summary>
    ''' No other resolver in this file returns this literal. The Libya tail is what keeps it
    ''' distinct from the other Arabic Ids.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabiclibya"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        ''' <summary>
        ''' A reference with zero parameters passes. Any parameter makes Has0Params return False,
        ''' and this method returns the same False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Among the ten country Arabic entries, 4097 has the smallest multiple of 1024, namely 4.
        ''' Qatar's 16385 has the largest, 16.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 4097 = 0x1001 = 4 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(4097)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicMoroccoResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The type built here is msoLanguageIDArabicMoroccoResolver.action_noparam, whose Execute
    ''' yields 6145. The class is Public and nested, so outside code can name it only through this
    ''' resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidarabicmorocco for the Id tail below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicMorocco"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    ''' <summary>
    ''' Matches Name lowercased under the shared prefix. Every Id in this file follows that rule,
    ''' from the Arabic entries through Basque.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabicmorocco"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Built with whatever attributes InitializeMetadata supplies; in this class that is
        ''' STATIC.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        ''' <summary>
        ''' Returns exactly what Has0Params returns. The If/Else adds no further condition.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 6145 is 2048 above Libya's 4097 and 1024 below Tunisia's 7169.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 6145 = 0x1801 = 6 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(6145)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicOmanResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds this resolver's single action, whose Execute yields 8193. InitializeMetadata is
    ''' Protected, so it is reached only from the base class or a subclass, not from script code.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Gives msolanguageidarabicoman once lowercased, the suffix of the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicOman"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    ''' <summary>
    ''' This one string serves both as the Shared Id and, through TypeId, as the instance's type id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabicoman"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject and result ids are hard-coded; attributes is the only argument that comes
        ''' from the caller.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        ''' <summary>
        ''' Zero parameters is the only case that returns True.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 8193 is 1024 below Yemen's 9217 and 4096 above Libya's 4097.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 8193 = 0x2001 = 8 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(8193)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicQatarResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same action setup as the other resolvers; the nested action_noparam here yields 16385.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased, this becomes msolanguageidarabicqatar in the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicQatar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabicqatar"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The same constructor text as every other action_noparam here, but it belongs to the
        ''' Qatar resolver's own nested class.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 16385 is the largest value in this file. Its multiple of 1024 is 16, four times Libya's
        ''' 4.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 16385 = 0x4001 = 16 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(16385)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' The base Arabic entry. The country-specific entries around it keep its low 10 bits.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' This class comes after Qatar and before Syria because the classes in this file run in
    ''' alphabetical order of class name, and "ArabicResolver" sorts between "ArabicQatarResolver"
    ''' and "ArabicSyriaResolver".
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' This string is a prefix of all ten Arabic country Names in this file, such as
    ''' msoLanguageIDArabicKuwait.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    ''' <summary>
    ''' Likewise a prefix of each Arabic country Id literal, for example
    ''' "office.msolanguageid.msolanguageidarabickuwait".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabic"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        ''' <summary>
        ''' Same zero-parameter check; the base entry takes no arguments, just like the country
        ''' entries.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1025 = 0x0401 = 1 × 1024 + 1. Every other Arabic entry in this file differs from it
            ' only above the low 10 bits.
            Dim aresult As Result = IntegerType.Result(1025)
            accessor.result = aresult
            accessor.resolved = True
            ' Each call builds a new Result through IntegerType.Result and stores it on the
            ' accessor passed in. Nothing is kept on the action or the resolver between calls.
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicSyriaResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action, whose Execute yields 10241.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidarabicsyria for the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicSyria"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabicsyria"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 10241 is 1024 above Yemen's 9217 and 2048 below Lebanon's 12289.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 10241 = 0x2801 = 10 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(10241)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicTunisiaResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action, whose Execute yields 7169.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidarabictunisia for the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicTunisia"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabictunisia"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 7169 is 1024 above Morocco's 6145 and 1024 below Oman's 8193.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 7169 = 0x1C01 = 7 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(7169)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicUAEResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action, whose Execute yields 14337.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' The uppercase UAE lowercases to uae, which gives msolanguageidarabicuae in the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicUAE"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabicuae"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 14337 is 1024 above Kuwait's 13313 and 2048 below Qatar's 16385.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 14337 = 0x3801 = 14 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(14337)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArabicYemenResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action, whose Execute yields 9217.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidarabicyemen for the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArabicYemen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarabicyemen"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 9217 lies between Oman's 8193 and Syria's 10241, exactly 1024 from each.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 9217 = 0x2401 = 9 × 1024 + 1, so it keeps the Arabic low bits of 1025.
            Dim aresult As Result = IntegerType.Result(9217)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDArmenianResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The first non-Arabic resolver in file order. Its setup is the same, with its own nested
    ''' action_noparam that yields 1067.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidarmenian for the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDArmenian"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidarmenian"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Unlike the Arabic entries, the part below 1024 is 43, not 1. The multiple of 1024 is 1,
        ''' as in the base Arabic 1025, so 1067 − 1025 = 42 comes wholly from the low part.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1067 = 0x042B = 1 × 1024 + 43.
            Dim aresult As Result = IntegerType.Result(1067)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDAssameseResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidassamese for the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDAssamese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidassamese"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 1101 shares the multiple 1 with Armenian's 1067. Their difference, 34, lies wholly in
        ''' the low part (77 − 43).
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1101 = 0x044D = 1 × 1024 + 77.
            Dim aresult As Result = IntegerType.Result(1101)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDAzeriCyrillicResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidazericyrillic for the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDAzeriCyrillic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidazericyrillic"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 2092 = 0x082C = 2 × 1024 + 44. It shares the low bits 44 with
            ' msoLanguageIDAzeriLatin's 1068, so the two Azeri entries differ only above bit 9.
            Dim aresult As Result = IntegerType.Result(2092)
            ' 2092 − 1068 = 1024, so this value is exactly one step of 1024 above the Azeri Latin
            ' value.
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDAzeriLatinResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidazerilatin for the Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDAzeriLatin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid.msolanguageidazerilatin"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 1068 sits one above Armenian's 1067 and one below Basque's 1069.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1068 = 0x042C = 1 × 1024 + 44, the same low bits as msoLanguageIDAzeriCyrillic's
            ' 2092.
            Dim aresult As Result = IntegerType.Result(1068)
            accessor.result = aresult
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class

''' <summary>
''' Same pattern as msoLanguageIDArabicKuwaitResolver. Only Name, Id and the value in Execute
''' differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLanguageIDBasqueResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
		Dim m_noparam As New action_noparam(ResolverActionAttributes.STATIC)
		_actions.Add(m_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased to msolanguageidbasque, the tail of the Id literal below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLanguageIDBasque"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased Name under the shared "office.msolanguageid." prefix. Keep the two in
            ' step when adding or renaming an entry.
            Return "office.msolanguageid.msolanguageidbasque"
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

    '-----------------------------------------------
    'Action : noparam
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id(), IntegerType.Id())
        End Sub

        ''' <summary>
        ''' As in every action_noparam here, only a reference with zero parameters is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 1069 follows Azeri Latin's 1068 and Armenian's 1067. All three have the multiple 1 of
        ''' 1024 and differ only in the low part, by one each.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1069 = 0x042D = 1 × 1024 + 45.
            Dim aresult As Result = IntegerType.Result(1069)
            accessor.result = aresult
            accessor.resolved = True
            ' The Result stored just above is what the method returns, read back from the
            ' accessor.
            Return accessor.result
        End Function


    End Class

End Class
