' Makes the workbook-template constants available to scripts. XlWBATemplateResolver maps an
' Excel-typed subject to a payload-free Result tagged ExcelXlWBATemplateType.Id. Four value
' resolvers take that tagged subject and return fixed integers. Each class registers one nested
' action_noparam whose constructor repeats the resolver's subject and result type ids. CanHandle
' accepts only when accessor.Has0Params is true, and Execute writes the Result to accessor.result,
' sets accessor.resolved and returns the stored object. The values mix signs: negative for chart
' and worksheet and small positives for the two macro-sheet forms, each passed through unchanged.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' This value resolver's SubjectTypeIds names the template category type that XlWBATemplateResolver
''' produces, which chains the two steps.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWBATChartResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant is passed here and by the other three value resolvers, while the category
        ' resolver passes None.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWBATChart"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlWBATemplateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The literal prefix "excel.xlwbatemplate." matches the category Id, followed by the
            ' lowercased Name.
            Return "excel.xlwbatemplate.xlwbatchart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This is the shared image key for value resolvers; the category uses "xlwbatemplate".
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here must stay equal to SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, ExcelXlWBATemplateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Accesses with parameters are declined, and no second action exists in this class to
            ' take them.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(-4109).
            Dim res As Result = IntegerType.Result(-4109) ' xlWBATChart = -4109
            ' Setting both result and resolved on the accessor, then returning accessor.result,
            ' gives the caller one object through two routes.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' This is the category step. Its ResultTypeIds equals the SubjectTypeIds of the four value
''' resolvers in this file, and that link must be kept when renaming either type id.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlWBATemplateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None rather than Constant, because this step yields a tagged Result without a literal.
        Dim a As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlWBATemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlWBATemplateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlwbatemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlwbatemplate"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Excel-typed subject in, template category type out; this is the reverse pairing from
            ' the value actions' input.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlWBATemplateType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Only TypeId is set on the new Result, so the category value is just its type tag,
            ' with no integer inside.
            Dim res As New Result
            res.TypeId = ExcelXlWBATemplateType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This value resolver is for the international macro-sheet template. It differs from the next
''' class only in Name, Id and integer.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWBATExcel4IntlMacroSheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWBATExcel4IntlMacroSheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlWBATemplateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercased Id keeps the digit 4 from the Name and adds the category prefix.
            Return "excel.xlwbatemplate.xlwbatexcel4intlmacrosheet"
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
            MyBase.New("noparam", attributes, ExcelXlWBATemplateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(4). This positive literal takes the
            ' same path as the negative chart and worksheet values.
            Dim res As Result = IntegerType.Result(4) ' xlWBATExcel4IntlMacroSheet = 4
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' This value resolver is for the macro-sheet template and follows the same shape as its
''' neighbours.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWBATExcel4MacroSheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWBATExcel4MacroSheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlWBATemplateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlwbatemplate.xlwbatexcel4macrosheet"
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
            ' Template category type in, integer out, matching this class's declared types.
            MyBase.New("noparam", attributes, ExcelXlWBATemplateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(3), one less than the international
            ' variant above.
            Dim res As Result = IntegerType.Result(3) ' xlWBATExcel4MacroSheet = 3
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This value resolver is for the worksheet template, the fourth that reads the template category
''' value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWBATWorksheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWBATWorksheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlWBATemplateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlwbatemplate.xlwbatworksheet"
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
            ' It declares the same type pair as every other value action in this file.
            MyBase.New("noparam", attributes, ExcelXlWBATemplateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(-4167), stored on the accessor
            ' unchanged.
            Dim res As Result = IntegerType.Result(-4167) ' xlWBATWorksheet = -4167
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
