' Exposes Excel parameter-type constants to the script engine as element resolvers, each
' registered through a MEF Export under IElementResolver so a composition container can discover
' it. XlParameterTypeResolver takes the Excel subject and yields a typed Result whose TypeId is
' the parameter-type id. The constant resolvers take that type id as their subject and turn a
' bare, argument-free reference into a fixed integer. A script path therefore runs from the Excel
' element to XlParameterType and then to a constant such as xlRange, ending as an IntegerType
' result. Each resolver registers one nested action in InitializeMetadata, and that action both
' tests whether it applies and produces the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Resolves xlParamTypeWChar to an integer; unlike the other constants in this file, its subject is
''' ExcelXlParameterDataTypeType.Id, so it hangs off that type rather than off XlParameterType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeWCharResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The constant resolvers register their action with ValueResolver, while
        ' XlParameterTypeResolver uses IsDefaultAction; the subject and result ids passed in the
        ' action's constructor match SubjectTypeIds and ResultTypeIds.
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlParamTypeWChar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlParameterDataTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to this shared value, so static and instance lookups see one dotted key,
    ''' formed as the subject's type prefix followed by the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlparameterdatatype.xlparamtypewchar"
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
    ''' Nested inside each resolver, so every class's action_noparam is a distinct type despite the
    ''' shared name; "noparam" is the action key passed to the base.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a reference with no arguments; if any parameters are supplied this returns
        ''' False and the action declines the element.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a script reading xlParamTypeWChar with no arguments ends here and gets
            ' IntegerType.Result(-8); the literal is returned as written, with nothing computed or
            ' read from a workbook.
            accessor.result = IntegerType.Result(-8)
            ' The result is stored on the accessor and flagged resolved before returning, so
            ' callers reading either the accessor or the return value see the same object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same shape as the other constants: subject ExcelXlParameterTypeType.Id, integer result, fixed
''' value 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlConstantResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlConstant"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlParameterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlparametertype.xlconstant"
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
            MyBase.New("noparam", attributes, ExcelXlParameterTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Type-level resolver whose result type, ExcelXlParameterTypeType.Id, is the subject that
''' xlConstant, xlPrompt and xlRange require, linking the Excel element to those constants.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlParameterTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The only action in this file registered with IsDefaultAction rather than ValueResolver.
        _actions.Add(New action_noparam(ResolverActionAttributes.IsDefaultAction))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlParameterType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlParameterTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlparametertype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses its own image key, while each constant resolver in this file shares "constant".
            Return "xlparametertype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlParameterTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Builds a Result carrying only a TypeId and no value, so the element evaluates to the
            ' parameter-type type on which the constant resolvers then act.
            Dim o As New Result()
            o.TypeId = ExcelXlParameterTypeType.Id
            accessor.result = o
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlPromptResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrompt"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlParameterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlparametertype.xlprompt"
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
            MyBase.New("noparam", attributes, ExcelXlParameterTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Trace: Excel, then XlParameterType, then xlPrompt with no arguments yields integer 0
            ' here.
            accessor.result = IntegerType.Result(0)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlRangeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRange"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlParameterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlparametertype.xlrange"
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
            MyBase.New("noparam", attributes, ExcelXlParameterTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlRange returns the literal 2; nothing else in this file reads these literals, so a
            ' change reaches only the scripts that use this name.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
