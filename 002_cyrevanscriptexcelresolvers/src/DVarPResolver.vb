' Exposes the DVarP worksheet function to the script engine as an element resolver. MEF finds the
' class through its export. InitializeMetadata then registers one action with three declared
' parameters. That action's CanHandle and Execute run on an element whose preceding element
' resolved to a worksheet-function object. Execute forwards the three parsed arguments to that
' object's DVarP and wraps the returned value as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF composition discover this class as an IElementResolver. MEF
''' creates exports through the public parameterless constructor below.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DVarPResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Application.WorksheetFunction.DVarP(Arg1 As ExcelRange,  Arg2 As Object,  Arg3 As Object) As Double
        Dim action_worksheetfunction_dvarp As New action_worksheetfunction_dvarp(0)

        ' Parameters are added in the same order Execute reads them, so Arg1 here lines up with
        ' accessor.param1 there. Reordering these lines would make the declared metadata disagree
        ' with the call.
        Dim param_worksheetfunction_dvarp_arg1 As New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action_worksheetfunction_dvarp.Add(param_worksheetfunction_dvarp_arg1)

        Dim param_worksheetfunction_dvarp_arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_dvarp.Add(param_worksheetfunction_dvarp_arg2)

        Dim param_worksheetfunction_dvarp_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_dvarp.Add(param_worksheetfunction_dvarp_arg3)

        _actions.Add(action_worksheetfunction_dvarp)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DVarP"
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
            Return "excel.dvarp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dvarp"
        End Get
    End Property


    ' Application.WorksheetFunction.DVarP(Arg1 As ExcelRange,  Arg2 As Object,  Arg3 As Object) As Double
    Public Class action_worksheetfunction_dvarp
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match rests only on the type id of the previous element's result. Any
            ' worksheet-function subject qualifies, whatever number of arguments was written.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result0 = accessor.prev.result.Obj
            ' All three arguments are read without checking the argument count, and each goes
            ' through ScriptUtils.ParseAccessorParam before reaching DVarP.
            Dim paramArg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim paramArg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim paramArg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim result = result0.DVarP(paramArg1, paramArg2, paramArg3)
            ' The raw return value is wrapped with DoubleType.Result, which agrees with the
            ' DoubleType id given as the result type in the constructor and in ResultTypeIds.
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
