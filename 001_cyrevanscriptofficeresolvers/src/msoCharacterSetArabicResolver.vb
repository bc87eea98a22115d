' Defines twelve constant resolvers, one per character-set name, each taking the character-set
' type produced by MsoCharacterSetResolver as its subject and resolving to a fixed integer. Every
' class has the same shape: a MEF export as IElementResolver, a single action registered as
' Constant, and a dotted Id nested under office.msocharacterset. Each Execute stores an
' IntegerType result on the accessor and marks it resolved. The integers run from 1 for Arabic to
' 12 for Vietnamese in the order the classes appear, and no two classes share a value.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' The MEF export lets a container collect this class with the other IElementResolver parts; only
''' Name, Id and the integer in Execute set it apart from its eleven siblings.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetArabicResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute marks this single action as producing a fixed value, in line with
        ' the constant image key below, whereas MsoCharacterSetResolver registers its action with
        ' None.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetArabic"
        End Get
    End Property

    ''' <summary>
    ''' The result is the plain integer type while the subject is the character-set type, the step
    ''' after MsoCharacterSetResolver, which goes from the office type to the character-set type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is the parent Id office.msocharacterset plus the lowercased name; since all
            ' siblings share subject and result types, this segment is what keeps their Ids apart.
            Return "office.msocharacterset.msocharactersetarabic"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed to the base repeat SubjectTypeIds and
            ' ResultTypeIds of the outer class; editing one pair without the other would leave the
            ' action and its resolver describing different types.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' An access with one or more parameters makes this return False, because the action
            ' produces a constant and has no use for arguments.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Integer 1 is the only behavioural difference from the sibling constants, which use 2
            ' through 12.
            Dim info As Result = IntegerType.Result(1)
            ' The result is stored before resolved is set, so the flag is raised only once a
            ' result is in place, and the value returned is the same object now held by the
            ' accessor.
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Second character-set constant; apart from its name, Id and the integer 2, it mirrors
''' msoCharacterSetArabicResolver member for member.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetCyrillicResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Only one action is added, so within this resolver a parameterless access is the only
        ' handled form.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetCyrillic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is nested under office.msocharacterset like its siblings, which keeps it
            ' distinct while subject and result types are shared.
            Return "office.msocharacterset.msocharactersetcyrillic"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The pair of character-set subject and integer result is the same one the outer
            ' SubjectTypeIds and ResultTypeIds report.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' True only when the parameter count is zero; any access with arguments is declined.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 2, one above Arabic and one below the English, Western European and other
            ' Latin script constant that follows.
            Dim info As Result = IntegerType.Result(2)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Third character-set constant, with the longest name of the group; its structure matches the
''' other constants, and it differs only in name, Id and the integer 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetEnglishWesternEuropeanOtherLatinScriptResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registered as Constant, so this name behaves as a fixed value rather than an operation
        ' taking input.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetEnglishWesternEuropeanOtherLatinScript"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The full lowercased name is appended to office.msocharacterset without abbreviation,
            ' following the same rule as the shorter Ids.
            Return "office.msocharacterset.msocharactersetenglishwesterneuropeanotherlatinscript"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the character-set type as subject and the integer type as result,
            ' matching this class's own type properties.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Parameterless access is required; one or more arguments make CanHandle return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Produces 3, between Cyrillic at 2 and Greek at 4 in the sequence of constants.
            Dim info As Result = IntegerType.Result(3)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Fourth character-set constant; the integer 4 and its name and Id are all that separate it from
''' the neighbouring classes.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetGreekResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' A single Constant action is the resolver's whole behaviour.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetGreek"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is built as office.msocharacterset followed by the lowercased name, the
            ' pattern every sibling follows.
            Return "office.msocharacterset.msocharactersetgreek"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action's type pair must stay in step with SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Any argument makes this return False, leaving only the bare name as a handled
            ' access.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Result is 4; the accessor keeps it and is marked resolved before the same object is
            ' returned.
            Dim info As Result = IntegerType.Result(4)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Fifth character-set constant; it is shaped like the others and resolves to 5.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetHebrewResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers its one action as Constant, matching the constant image key.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetHebrew"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' Nesting under office.msocharacterset keeps this Id unique among the twelve constants
            ' sharing one subject type.
            Return "office.msocharacterset.msocharactersethebrew"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat those of the outer class, character-set type
            ' in and integer type out.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' CanHandle accepts an access only when it has zero parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Integer 5, following Greek at 4 and preceding Japanese at 6.
            Dim info As Result = IntegerType.Result(5)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Sixth character-set constant, structurally the same as its siblings, resolving to 6.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetJapaneseResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' A Constant action is the only entry in _actions for this resolver.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetJapanese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased name under the office.msocharacterset prefix, the same construction used
            ' across the group.
            Return "office.msocharacterset.msocharactersetjapanese"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the same type pair that SubjectTypeIds and ResultTypeIds return,
            ' so both descriptions agree.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Rejects any access carrying arguments, since a constant has nothing to apply them
            ' to.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 6 through IntegerType.Result, stored on the accessor first and then flagged
            ' as resolved.
            Dim info As Result = IntegerType.Result(6)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Seventh character-set constant; name, Id and the integer 7 distinguish it from the others.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetKoreanResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The single action is flagged Constant, as in every character-set member class.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetKorean"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id extends the parent Id office.msocharacterset by one lowercased segment.
            Return "office.msocharacterset.msocharactersetkorean"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the character-set type and result is the integer type, matching the outer
            ' properties.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Only a parameterless access passes; a nonzero count returns False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 7, between Japanese at 6 and multilingual Unicode at 8.
            Dim info As Result = IntegerType.Result(7)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Eighth character-set constant, identical in structure to its siblings apart from its name, Id
''' and the value 8.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetMultilingualUnicodeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Adds one Constant action; the class registers nothing else.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetMultilingualUnicode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercased name becomes the last segment of an Id under office.msocharacterset.
            Return "office.msocharacterset.msocharactersetmultilingualunicode"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The type pair passed here repeats the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' CanHandle succeeds only for zero parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Result is 8, after Korean at 7 and before simplified Chinese at 9.
            Dim info As Result = IntegerType.Result(8)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Ninth character-set constant; it resolves to 9 and otherwise repeats the shared shape.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetSimplifiedChineseResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' One action, registered as Constant, matching the constant image key.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetSimplifiedChinese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id follows the office.msocharacterset prefix plus lowercased name rule, which
            ' keeps it apart from the traditional Chinese Id.
            Return "office.msocharacterset.msocharactersetsimplifiedchinese"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is declared with the character-set type as subject and the integer type
            ' as result.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Returns False for any access with arguments.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Produces 9; the traditional Chinese constant uses 11, with Thai at 10 between them.
            Dim info As Result = IntegerType.Result(9)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Tenth character-set constant, resolving to 10 and otherwise matching its siblings.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetThaiResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The resolver's sole action carries the Constant attribute.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetThai"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is a child of office.msocharacterset, like every other constant in the group.
            Return "office.msocharacterset.msocharactersetthai"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids are the same as the outer class's type properties.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Accepts only a parameterless access.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 10, the first two-digit value in the sequence.
            Dim info As Result = IntegerType.Result(10)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Eleventh character-set constant, resolving to 11.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetTraditionalChineseResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers one Constant action and nothing more.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetTraditionalChinese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercased name under office.msocharacterset differs from the simplified Chinese
            ' Id only in its final segment.
            Return "office.msocharacterset.msocharactersettraditionalchinese"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action's type pair matches SubjectTypeIds and ResultTypeIds of this class.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Any nonzero parameter count makes this return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 11, between Thai at 10 and Vietnamese at 12.
            Dim info As Result = IntegerType.Result(11)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Last of the twelve character-set constants, with the highest value, 12.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCharacterSetVietnameseResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' One Constant action, as in each of the preceding character-set classes.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCharacterSetVietnamese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The final Id under office.msocharacterset, built with the same lowercased naming
            ' rule.
            Return "office.msocharacterset.msocharactersetvietnamese"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Character-set subject and integer result, repeating the outer class's declared
            ' types.
            MyBase.New("noparam", attributes, OfficeMsoCharacterSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' CanHandle requires an access with no parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 12, the top of the 1 to 12 range these constants cover.
            Dim info As Result = IntegerType.Result(12)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
