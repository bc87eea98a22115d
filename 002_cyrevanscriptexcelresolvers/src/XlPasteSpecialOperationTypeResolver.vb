' Exposes Excel paste-special operation constants to the script engine as MEF-exported element
' resolvers. XlPasteSpecialOperationResolver takes the Excel subject and returns a Result typed as
' ExcelXlPasteSpecialOperationType.Id. Each operation resolver (Add, Divide, Multiply, None,
' Subtract) takes that type id as its subject and maps an argument-free reference to a fixed
' integer wrapped by IntegerType.Result. Resolution thus flows Excel → XlPasteSpecialOperation →
' operation name → integer, and every step goes through the single action that each resolver adds
' to _actions in InitializeMetadata. The dotted Id strings follow the same chain, so a resolver's
' key begins with the key of the type it hangs off.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves xlPasteSpecialOperationAdd to an integer when reached from the paste-special operation
''' type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteSpecialOperationAddResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ValueResolver marks this as one of the constant resolvers; the type-level resolver below
        ' uses IsDefaultAction instead.
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPasteSpecialOperationAdd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject id must equal the one the nested action passes to its base constructor,
            ' or the resolver's metadata and its action would describe different inputs.
            Return ExcelXlPasteSpecialOperationType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key is the type-level Id "excel.xlpastespecialoperation" followed by the lowercased Name;
    ''' TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpastespecialoperation.xlpastespecialoperationadd"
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
    ''' Each resolver nests its own action_noparam, so these same-named classes are separate types
    ''' and changing one does not affect the others.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Argument order is action key, attributes, subject type id, result type id; here the
            ' subject is the paste-special operation type and the result is an integer.
            MyBase.New("noparam", attributes, ExcelXlPasteSpecialOperationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a reference with zero parameters qualifies; supplying any argument makes
            ' CanHandle return False, so this action never sees argument lists.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a no-argument reference to xlPasteSpecialOperationAdd resolves to
            ' IntegerType.Result(2); the integer is a literal, not derived from any other value.
            accessor.result = IntegerType.Result(2)
            ' Marking the accessor resolved alongside storing the result lets the caller treat the
            ' element as finished whether it reads the accessor or the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Divide resolver: same subject and result types as Add, differing only in Name, Id and the
''' integer it returns.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteSpecialOperationDivideResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPasteSpecialOperationDivide"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteSpecialOperationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpastespecialoperation.xlpastespecialoperationdivide"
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
            MyBase.New("noparam", attributes, ExcelXlPasteSpecialOperationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 5 for a no-argument reference to xlPasteSpecialOperationDivide.
            accessor.result = IntegerType.Result(5)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Multiply resolver, built on the same pattern as the other operation constants.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteSpecialOperationMultiplyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPasteSpecialOperationMultiply"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteSpecialOperationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpastespecialoperation.xlpastespecialoperationmultiply"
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
            MyBase.New("noparam", attributes, ExcelXlPasteSpecialOperationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 4 for a no-argument reference to xlPasteSpecialOperationMultiply.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' None resolver; its value is negative, unlike the other operation constants in this file, so code
''' that assumes non-negative results would not fit it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteSpecialOperationNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPasteSpecialOperationNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteSpecialOperationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpastespecialoperation.xlpastespecialoperationnone"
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
            MyBase.New("noparam", attributes, ExcelXlPasteSpecialOperationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns -4142 as written; like the other literals it passes through
            ' IntegerType.Result unchanged.
            accessor.result = IntegerType.Result(-4142)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Type-level resolver linking the Excel subject to the paste-special operation type that every
''' operation constant here takes as its subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlPasteSpecialOperationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' IsDefaultAction instead of ValueResolver; this is the only resolver in this file
        ' registered that way.
        _actions.Add(New action_noparam(ResolverActionAttributes.IsDefaultAction))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPasteSpecialOperation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPasteSpecialOperationType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject is ExcelType.Id, the Excel element itself, rather than an operation type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpastespecialoperation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses its own image key instead of the "constant" key shared by the operation
            ' resolvers.
            Return "xlpastespecialoperation"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are reversed relative to the constant actions: Excel in,
            ' paste-special operation type out.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPasteSpecialOperationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Creates a Result that carries only a TypeId and no value, so the element stands for
            ' the type rather than for data.
            Dim o As New Result()
            ' Setting TypeId to the operation type id is what lets the operation constants, whose
            ' subject is this id, match the next step of the chain.
            o.TypeId = ExcelXlPasteSpecialOperationType.Id
            accessor.result = o
            ' As in the constant actions, the accessor is flagged resolved and holds the same
            ' Result that is returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Subtract resolver: same subject and result types as the other operation constants.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteSpecialOperationSubtractResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPasteSpecialOperationSubtract"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteSpecialOperationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpastespecialoperation.xlpastespecialoperationsubtract"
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
            MyBase.New("noparam", attributes, ExcelXlPasteSpecialOperationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 3 for a no-argument reference to xlPasteSpecialOperationSubtract; with
            ' arguments CanHandle has already declined, so this line is never reached.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
