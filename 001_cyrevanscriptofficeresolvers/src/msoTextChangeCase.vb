Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Constant msoCaseLower under the text-change-case type. It resolves to 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCaseLowerResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' The constructor adds nothing; the action is added in InitializeMetadata, not here.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' 128, the same attributes every constant resolver uses.
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        ' This is the only action the resolver registers. Without it the constant would have no
        ' way to produce its value.
        Me._actions.Add(noparamAction)

    End Sub

    ''' <summary>
    ''' Name keeps the mixed-case spelling, while Id below is lower-cased.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCaseLower"
        End Get
    End Property

    ''' <summary>
    ''' The value is an Integer. The change-case type appears only as the subject, never as the
    ''' result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Must match the subject Id passed to action_noparam's constructor, because the
            ' two are set independently.
            Return OfficeMsoTextChangeCaseType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so other code can read the Id without creating a resolver; TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Built as "office.msotextchangecase." + the lower-cased constant name.
            Return "office.msotextchangecase.msocaselower"
        End Get
    End Property

    ''' <summary>
    ''' Returns the same string as the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All five change-case constants share this image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver in this file nests its own action_noparam. The classes are separate types even
    ''' though their names match.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the change-case type and result is Integer, matching the properties
            ' above.
            MyBase.New("noparam", attributes, OfficeMsoTextChangeCaseType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments play no part; only Has0Params decides.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare reference is handled. Any argument makes this action decline.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns the same Integer on every call; nothing in scope or context changes it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Values in this group: Sentence=1, Lower=2, Upper=3, Title=4, Toggle=5. Each must
            ' stay equal to the Office constant of the same name.
            Dim result As Result = IntegerType.Result(2)

            ' Kept on the accessor so the result is reachable after Execute returns, not only
            ' through the return value.
            accessor.result = result

            ' Set resolved before returning. The Result on the accessor is the one returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant msoCaseSentence, the lowest value in the group. It resolves to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCaseSentenceResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers one zero-parameter action with attributes 128, as its sibling constants do.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The lookup name in its mixed-case spelling.
            Return "msoCaseSentence"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The same change-case subject that the four other constants in this file declare.
            Return OfficeMsoTextChangeCaseType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: "office.msotextchangecase" + "." + lower-cased "msoCaseSentence"
            ' gives this string.
            Return "office.msotextchangecase.msocasesentence"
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
    ''' The base arguments here match the msoCaseLower action: subject change-case type, result
    ''' Integer.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTextChangeCaseType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A reference with any parameters is declined, so the constant works only as a bare name.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The group starts at 1; no change-case constant yields 0.
            Dim result As Result = IntegerType.Result(1)

            ' Stored before resolved is set, the order every action in this file follows.
            accessor.result = result

            ' The flag goes up only once the value 1 is on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant msoCaseTitle. It resolves to 4.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCaseTitleResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One action, with attributes 128 like the other constants.
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The mixed-case name; its lower-cased form ends the Id below.
            Return "msoCaseTitle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Must also match the subject Id passed to this class's own action constructor.
            Return OfficeMsoTextChangeCaseType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' The lower-cased Name under the change-case prefix.
            Return "office.msotextchangecase.msocasetitle"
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
            MyBase.New("noparam", attributes, OfficeMsoTextChangeCaseType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only for a reference that carries no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Title is numerically above Upper (3), even though Upper's class comes later in
            ' this file.
            Dim result As Result = IntegerType.Result(4)

            ' Stored on the accessor, and the same object is then returned.
            accessor.result = result

            ' Resolved is set only after the result is stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant msoCaseToggle, the highest value in the group. It resolves to 5.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCaseToggleResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Same single registration as the other change-case constants.
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCaseToggle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextChangeCaseType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Ends in "msocasetoggle", the lower-cased Name.
            Return "office.msotextchangecase.msocasetoggle"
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
            MyBase.New("noparam", attributes, OfficeMsoTextChangeCaseType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any reference that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Trace: a bare msoCaseToggle reference passes CanHandle, then Execute wraps 5 as an
        ''' Integer Result on the accessor and flags it resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Top of the range 1 to 5.
            Dim result As Result = IntegerType.Result(5)

            accessor.result = result

            accessor.resolved = True
            ' Returns the stored Result, the same object the accessor now holds.
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant msoCaseUpper. It resolves to 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoCaseUpperResolver
    Inherits AbstractOfficeResolver


    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One zero-parameter action with attributes 128.
        Dim noparamAction As New action_noparam(CType(128, ResolverActionAttributes))

        Me._actions.Add(noparamAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name in the spelling shown; Id uses the lower-cased form.
            Return "msoCaseUpper"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The change-case type as subject, matching the action constructor below.
            Return OfficeMsoTextChangeCaseType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' "office.msotextchangecase" + "." + "msocaseupper".
            Return "office.msotextchangecase.msocaseupper"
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
            ' Arguments follow the base order: name, attributes, subject Id, result Id.
            MyBase.New("noparam", attributes, OfficeMsoTextChangeCaseType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a parameterless reference is accepted; anything else makes this action decline.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Together the five change-case constants give 1, 2, 3, 4, 5 with no gaps, unlike the caps
        ''' group where -2 stands apart.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Sits between Lower (2) and Title (4).
            Dim result As Result = IntegerType.Result(3)

            ' Stored first, then resolved is set, as in every sibling action.
            accessor.result = result

            accessor.resolved = True
            ' Returns the Result now held by the accessor.
            Return accessor.result
        End Function
    End Class

End Class
