' Exposes the theme-font enumeration to the script engine as MEF-exported IElementResolver
' classes. XlThemeFontResolver takes an ExcelType subject and returns a Result carrying only
' ExcelXlThemeFontType.Id. The Major, Minor and None resolvers take that theme-font type as their
' subject, and each returns a fixed integer. Every class registers a single nested action_noparam
' that accepts only zero-parameter accessors; its Execute writes the result to the accessor, flags
' it resolved and returns it.
Imports cyrevan.script.common

''' <summary>
''' Export lets MEF composition find this class under the IElementResolver contract.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeFontMajorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, tagged Constants, as for every member resolver; the enum-type resolver below
    ''' uses None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeFontMajor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the theme-font type and the result is an integer; these must match the ids
    ''' passed to the nested action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeFontType.Id
        End Get
    End Property

    ''' <summary>
    ''' The parent prefix excel.xlthemefont plus the lowercased member name; TypeId returns this
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthemefont.xlthemefontmajor"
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
    ''' Nested action owned by this resolver; its Execute holds this member's constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments: the action name, the attributes from InitializeMetadata, the subject type
            ' id and the result type id.
            MyBase.New("noparam",
                attributes,
                ExcelXlThemeFontType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor with any parameter is declined; for example, xlThemeFontMajor(1) makes
            ' CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Major resolves to the integer 1, independent of scope and context.
            Dim constResult As Result = IntegerType.Result(1)
            ' The result is stored on the accessor and flagged resolved before returning, so the
            ' accessor and the return value agree.
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same shape as the Major resolver; only Name, Id and the constant differ.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeFontMinorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeFontMinor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeFontType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlthemefont.xlthemefontminor"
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
                ExcelXlThemeFontType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter gate as Major.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Minor resolves to 2.
            Dim constResult As Result = IntegerType.Result(2)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlThemeFontNone, again with the same shape.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlThemeFontNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeFontNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeFontType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id excel.xlthemefont.xlthemefontnone follows the same lowercased prefix rule.
            Return "excel.xlthemefont.xlthemefontnone"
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
                ExcelXlThemeFontType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' None resolves to 0, so among these members it is the only zero, with Major at 1 and
            ' Minor at 2.
            Dim constResult As Result = IntegerType.Result(0)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Enum-type resolver: maps an ExcelType subject to a result typed ExcelXlThemeFontType.Id, the
''' subject type the three member resolvers above declare.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class XlThemeFontResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.None, not Constants, because it yields a type rather than
        ' a number.
        Dim noParamAction As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlThemeFont"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the theme-font type and the subject is ExcelType, the reverse of
            ' a member's pairing.
            Return ExcelXlThemeFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' excel.xlthemefont is the prefix of each member Id above.
            Return "excel.xlthemefont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Its own image key, xlthemefont, rather than constant.
            Return "xlthemefont"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlThemeFontType.Id, mirroring the enclosing
            ' properties.
            MyBase.New("noparam",
                attributes,
                ExcelType.Id,
                ExcelXlThemeFontType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only zero-parameter accessors are accepted here as well.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' An empty Result whose only set field is TypeId: it carries the theme-font type id
            ' and no value.
            Dim typedResult As Result = New Result()
            typedResult.TypeId = ExcelXlThemeFontType.Id
            accessor.result = typedResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
