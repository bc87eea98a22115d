' Exposes Excel's Syd worksheet function to the script engine as a resolver that MEF exports as an
' IElementResolver. InitializeMetadata registers one action with four double-typed arguments.
' CanHandle accepts the step when the previous chain element is a worksheet-function object.
' Execute parses the four arguments, passes them positionally to Syd by late binding, and stores
' the returned value as a double on the accessor. The action list is the only state the resolver
' keeps.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class SydResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "worksheetfunction-syd"
        ' The four parameters are added in this order, and Execute forwards them in the same
        ' order. Reordering them would change which value Excel treats as cost, salvage, life and
        ' period.
        Dim action_worksheetfunction_syd As New action_worksheetfunction_syd(0)
        Dim param1_worksheetfunction_syd = New ElementResolverParameter("Arg1", cyrevan.script.common.DoubleType.Id, False)
        action_worksheetfunction_syd.Add(param1_worksheetfunction_syd)
        Dim param2_worksheetfunction_syd = New ElementResolverParameter("Arg2", cyrevan.script.common.DoubleType.Id, False)
        action_worksheetfunction_syd.Add(param2_worksheetfunction_syd)
        Dim param3_worksheetfunction_syd = New ElementResolverParameter("Arg3", cyrevan.script.common.DoubleType.Id, False)
        action_worksheetfunction_syd.Add(param3_worksheetfunction_syd)
        Dim param4_worksheetfunction_syd = New ElementResolverParameter("Arg4", cyrevan.script.common.DoubleType.Id, False)
        action_worksheetfunction_syd.Add(param4_worksheetfunction_syd)
        _actions.Add(action_worksheetfunction_syd)
#End Region

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Syd"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.syd"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "syd"
        End Get
    End Property

    Public Class action_worksheetfunction_syd
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the preceding result's type id; the four argument values
            ' are not checked here.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj

            ' Each raw accessor parameter is parsed separately before the call. Execute reads
            ' param1 through param4, matching the four parameters registered in
            ' InitializeMetadata.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

            ' Late-bound sum-of-years'-digits depreciation. For example, cost 1000, salvage 100,
            ' life 5 and period 1 give (1000−100)×5 / (1+2+3+4+5) = 300.
            Dim result As Object = subject.Syd(param1, param2, param3, param4)

            accessor.result = cyrevan.script.common.DoubleType.Result(result)
            ' Marking the step as resolved lets the engine continue from the wrapped double
            ' returned here.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
