' Makes the phonetic character type enumeration available to scripts through five MEF-exported
' resolvers: four named members and the enumeration type. The member values are fixed integers:
' xlNoConversion 3, xlKatakana 1, xlKatakanaHalf 0 and xlHiragana 2. Each member resolver names
' ExcelXlPhoneticCharacterTypeType.Id as its subject and IntegerType.Id as its result.
' XlPhoneticCharacterTypeResolver works the other way round: it takes an ExcelType subject and
' produces a value-less Result tagged with that same enumeration id. Every class adds one
' action_noparam in InitializeMetadata, and that action accepts only accessors without parameters,
' stores its Result on the accessor and flags it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute under IElementResolver is the only registration shown, and each
''' resolver class in this file carries its own.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlNoConversionResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' IsConstantMember marks this as an enumeration value; the type-level resolver at the end
        ' of the file passes None instead.
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlNoConversion"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is IntegerType.Id because Execute hands back a plain integer, while
            ' the subject below ties the constant to the enumeration type id that
            ' XlPhoneticCharacterTypeResolver produces.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPhoneticCharacterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id extends "excel.xlphoneticcharactertype" with ".xlnoconversion"; all four member
            ' ids in this file follow that pattern, and the prefix equals
            ' XlPhoneticCharacterTypeResolver.Id.
            Return "excel.xlphoneticcharactertype.xlnoconversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every member resolver in this file shares the image key "constant".
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver nests its own action_noparam, and the unqualified name used in
    ''' InitializeMetadata binds to the one nested in the same outer class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments are the action name, the attributes, the subject type id and the
            ' result type id; they repeat the outer class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlPhoneticCharacterTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the only test, so the resolver, scope and context arguments play no
            ' part in the decision.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The constant 3 is the only difference between this Execute and the other members'
            ' bodies, which return 1, 0 and 2.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            ' resolved is set only after result is assigned, so once the flag is set the accessor
            ' already holds the Result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))> _
Public Class xlKatakanaResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name keeps mixed case; Id below is its lowercase, dot-qualified counterpart.
            Return "xlKatakana"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPhoneticCharacterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlphoneticcharactertype.xlkatakana"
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
            MyBase.New("noparam", attributes, ExcelXlPhoneticCharacterTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 1 through IntegerType.Result; the accessor is changed in place, and the same
            ' Result is also returned.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class



<Export(GetType(IElementResolver))> _
Public Class xlKatakanaHalfResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlKatakanaHalf"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPhoneticCharacterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This id differs from xlKatakana's only by the trailing "half", so any exact-string
            ' comparison has to keep the two apart.
            Return "excel.xlphoneticcharactertype.xlkatakanahalf"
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
            MyBase.New("noparam", attributes, ExcelXlPhoneticCharacterTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' 0 is this member's value, set explicitly just like the nonzero values of the other
            ' members.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))> _
Public Class xlHiraganaResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlHiragana"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPhoneticCharacterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlphoneticcharactertype.xlhiragana"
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
            MyBase.New("noparam", attributes, ExcelXlPhoneticCharacterTypeType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 2 for xlHiragana, which completes the set of 0 through 3 used by the four
            ' members.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class XlPhoneticCharacterTypeResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The enumeration type action passes ResolverActionAttributes.None because it resolves the
        ' type, not a member value.
        Dim action As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPhoneticCharacterType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result and subject are reversed relative to the members: ExcelType goes in and the
            ' enumeration type id comes out.
            Return ExcelXlPhoneticCharacterTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlphoneticcharactertype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the lowercase type name instead of "constant".
            Return "xlphoneticcharactertype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPhoneticCharacterTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' This is a bare Result with only TypeId set and no value attached; its type id is the
            ' one the four member resolvers list as their subject.
            Dim res As New Result
            res.TypeId = ExcelXlPhoneticCharacterTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
