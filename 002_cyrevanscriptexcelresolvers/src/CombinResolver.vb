' Exports a resolver named Combin that calls Combin on an Excel WorksheetFunction object with two
' numeric arguments and returns a double. InitializeMetadata builds the single action and attaches
' two parameter definitions, Arg1 and Arg2, both of the double type. Execute parses
' accessor.param1 and param2 with ScriptUtils.ParseAccessorParam, calls Combin with them and wraps
' the return value as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' 增加导出对应Office元素解析器的标记
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class CombinResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' 解析操作元数据定义。<br /> 允许属性设置，后面定义的元数据会替换前面定义的元素。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_worksheetfunction_combin(Nothing)
            ' Both parameters are added to the action before the action is stored, in the same
            ' order in which Execute reads accessor.param1 and accessor.param2.
            Dim param1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
            a1.Add(param1)
            Dim param2 = New ElementResolverParameter("Arg2", DoubleType.Id, False)
            a1.Add(param2)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Combin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.combin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "combin"
        End Get
    End Property


    Public Class action_worksheetfunction_combin
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is the WorksheetFunction type, so this action applies only after a step
            ' that produced that object.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            ' Each argument is parsed separately and the two are passed to Combin by position.
            ' Order matters: Excel's COMBIN of 5 and 2 gives 10, while 2 and 5 is rejected by
            ' Excel.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim alist = test.Combin(arg1, arg2)
            ' The returned value is wrapped as a double result, matching the declared result type.
            accessor.result = DoubleType.Result(alist)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
