' Exposes the theme-color enumeration to the script engine as resolvers exported through MEF under
' the IElementResolver contract. XlThemeColorResolver accepts a subject of ExcelType and yields a
' value-less Result tagged ExcelXlThemeColorType.Id. Each member resolver takes that theme-color
' type as its subject and yields a fixed IntegerType value, so the type ids chain from Excel to
' the enum type to an integer. Every class adds exactly one nested action_noparam in
' InitializeMetadata. That action accepts only accessors with zero parameters, and its Execute
' stores the result on the accessor, marks it resolved and returns the stored result.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute under the IElementResolver contract is how composition finds this
''' class; without it, the resolver would not be picked up through that contract.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeColorAccent6Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one action this resolver has, tagged Constants; the enum-type resolver at the
    ''' end of this file passes None instead, so the attribute is what marks these members as
    ''' constant values.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    ''' <summary>
    ''' Name keeps the mixed-case member spelling, while Id below is the same word lowercased under
    ''' the excel.xlthemecolor prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorAccent6"
        End Get
    End Property

    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds must stay in step with the subject and result ids handed to
    ''' action_noparam's base constructor: the subject is the theme-color type and the result is an
    ''' integer.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; it is the parent Id excel.xlthemecolor, a
    ''' dot, and the member name lowercased, so xlThemeColorAccent6 becomes
    ''' excel.xlthemecolor.xlthemecoloraccent6.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthemecolor.xlthemecoloraccent6"
        End Get
    End Property

    ''' <summary>
    ''' TypeId just returns the shared Id, so the instance and static ids cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every member resolver in this file uses the image key constant; only XlThemeColorResolver
    ''' uses its own key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested per resolver, so each class has its own action_noparam type holding its own constant,
    ''' and editing one member's action leaves the others untouched.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Base arguments are the action name, the attributes chosen in InitializeMetadata, the
            ' subject type id and the result type id, matching SubjectTypeIds and ResultTypeIds of
            ' the enclosing class.
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeColorType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare reference with no arguments is accepted; an accessor carrying any
            ' parameter makes CanHandle return False, so this action declines it.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Produces the fixed integer 10 via IntegerType.Result; the value does not depend on
            ' scope, context or the resolver.
            Dim constResult As Result = IntegerType.Result(10)
            ' The result is stored on the accessor and resolved is set before returning, so
            ' callers reading the accessor and callers using the return value get the same result.
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same pattern as the Accent6 resolver above; only Name, Id and the constant differ.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeColorDark1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorDark1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id excel.xlthemecolor.xlthemecolordark1 is the lowercased Name under the parent
            ' prefix.
            Return "excel.xlthemecolor.xlthemecolordark1"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeColorType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters are required, as for every member resolver here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Dark1 resolves to the integer 1.
            Dim constResult As Result = IntegerType.Result(1)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Identical structure again; it differs from Dark1 only in Name, Id and the constant 3.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeColorDark2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorDark2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthemecolor.xlthemecolordark2"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeColorType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A parameterised use such as xlThemeColorDark2(0) is declined here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Dark2 resolves to the integer 3, not 2; the constants follow no running order across
            ' the members in this file, for example Light1 is 2.
            Dim constResult As Result = IntegerType.Result(3)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlThemeColorFollowedHyperlink, built like the others.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeColorFollowedHyperlinkResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorFollowedHyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The full member name is lowercased in the Id, giving
            ' excel.xlthemecolor.xlthemecolorfollowedhyperlink.
            Return "excel.xlthemecolor.xlthemecolorfollowedhyperlink"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeColorType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 12, the largest constant among the theme-color members here.
            Dim constResult As Result = IntegerType.Result(12)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlThemeColorHyperlink, with the same shape as the others.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeColorHyperlinkResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorHyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthemecolor.xlthemecolorhyperlink"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeColorType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter gate as the other members.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 11, one below FollowedHyperlink's 12.
            Dim constResult As Result = IntegerType.Result(11)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlThemeColorLight1.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeColorLight1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorLight1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthemecolor.xlthemecolorlight1"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeColorType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Light1 resolves to 2, while Dark1 resolves to 1.
            Dim constResult As Result = IntegerType.Result(2)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlThemeColorLight2, the last of the constant members in this file.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeColorLight2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorLight2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthemecolor.xlthemecolorlight2"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeColorType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Light2 resolves to 4, while Dark2 resolves to 3.
            Dim constResult As Result = IntegerType.Result(4)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for the enum type itself rather than a member: it turns an ExcelType subject into a
''' theme-color-typed result, whose type id is the subject type the member resolvers above declare.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class XlThemeColorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes ResolverActionAttributes.None, not Constants, since what it produces is a type
        ' rather than a constant integer.
        Dim noParamAction As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlThemeColor"
        End Get
    End Property

    ''' <summary>
    ''' Result and subject are the reverse of a member's: the result is ExcelXlThemeColorType.Id,
    ''' which is each member's SubjectTypeIds, and the subject is ExcelType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' excel.xlthemecolor is the prefix shared by every member Id in this file.
            Return "excel.xlthemecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses its own image key, xlthemecolor, instead of constant.
            Return "xlthemecolor"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlThemeColorType.Id, mirroring the enclosing
            ' class's properties.
            MyBase.New("noparam",
                attributes,
                ExcelType.Id,
                ExcelXlThemeColorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Also accepts only zero-parameter accessors.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Creates an empty Result and sets only its TypeId, so the value carries the
            ' theme-color type id but no data of its own.
            Dim typedResult As Result = New Result()
            typedResult.TypeId = ExcelXlThemeColorType.Id
            accessor.result = typedResult
            ' Resolved is set here too, so the accessor ends this step in the same state as with
            ' the constant members.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
