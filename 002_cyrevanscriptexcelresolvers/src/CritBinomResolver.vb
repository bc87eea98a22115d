' Registers a resolver that evaluates CritBinom on a worksheet-function object. InitializeMetadata
' builds one action with three Double parameters and adds it to the inherited _actions list, and
' the Export attribute lets MEF discover the class as an IElementResolver. The action accepts only
' a previous result typed as the worksheet-function subject. It passes the three accessor
' parameters to a late-bound CritBinom call and wraps the answer as a Double result.
Option Explicit On
Option Strict Off


Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports UIAOffice.com.ms.win32
Imports UIAOffice.com.ms.vsto.runtime

Imports cyrevan.script.common


''' <summary>
''' CritBinom Resolver
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CritBinomResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' Without the final Add, this resolver's action list would hold no CritBinom action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' CritBinom
        Dim _action_worksheetfunction_critbinom As New action_worksheetfunction_critbinom(0)
        ' Parameters are added in the order Arg1, Arg2, Arg3. This matches the order in which
        ' Execute passes param1, param2 and param3 to CritBinom, so any reordering must change
        ' both places together.
        Dim _action_worksheetfunction_critbinom_param1 As New cyrevan.script.common.ElementResolverParameter("Arg1", cyrevan.script.common.DoubleType.Id, False)
        _action_worksheetfunction_critbinom.Add(_action_worksheetfunction_critbinom_param1)
        Dim _action_worksheetfunction_critbinom_param2 As New cyrevan.script.common.ElementResolverParameter("Arg2", cyrevan.script.common.DoubleType.Id, False)
        _action_worksheetfunction_critbinom.Add(_action_worksheetfunction_critbinom_param2)
        Dim _action_worksheetfunction_critbinom_param3 As New cyrevan.script.common.ElementResolverParameter("Arg3", cyrevan.script.common.DoubleType.Id, False)
        _action_worksheetfunction_critbinom.Add(_action_worksheetfunction_critbinom_param3)
        _actions.Add(_action_worksheetfunction_critbinom)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CritBinom"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declared Shared so the id can be used without an instance. TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.critbinom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CritBinomResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "critbinom"
        End Get
    End Property

#Region " action_worksheetfunction_critbinom "

    Public Class action_worksheetfunction_critbinom
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                               ByVal scope As cyrevan.script.common.Scope,
                                               ByVal context As cyrevan.script.common.ElementContext,
                                               ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj_1 As Object = accessor.prev.result.Obj
            ' Each parameter goes through ScriptUtils.ParseAccessorParam and stays typed Object.
            ' Converting it to a number is left to the late-bound call.
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

            ' With Excel's CritBinom(trials, probability, alpha), the arguments 6, 0.5 and 0.75
            ' give 4. Three successes reach a cumulative probability of only 42/64, while four
            ' reach 57/64, which is at least 0.75.
            Dim tmp As Object = obj_1.CritBinom(arg1, arg2, arg3)

            ' DoubleType.Result matches the DoubleType.Id declared both as ResultTypeIds and as
            ' the action's output type.
            accessor.result = cyrevan.script.common.DoubleType.Result(tmp)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_worksheetfunction_critbinom

#End Region


End Class
