' Exports through MEF a resolver that calls NegBinomDist on a worksheet-function object from the
' previous script step and returns the value wrapped as DoubleType. InitializeMetadata describes
' three parameters, Arg1 to Arg3, all typed DoubleType, on the single action. At run time, Execute
' reads accessor.param1 to param3 in that same order, parses each, and passes them by position to
' the call.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class NegBinomDistResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim worksheetfunction_negbinomdist = New action_worksheetfunction_negbinomdist(ResolverActionAttributes.None)
        ' Parameters are added in the order Execute passes them (param1, param2, param3), so the
        ' Arg1 to Arg3 descriptions line up with the positional call.
        Dim p_worksheetfunction_negbinomdist_Arg1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        worksheetfunction_negbinomdist.Add(p_worksheetfunction_negbinomdist_Arg1)
        Dim p_worksheetfunction_negbinomdist_Arg2 = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        worksheetfunction_negbinomdist.Add(p_worksheetfunction_negbinomdist_Arg2)
        Dim p_worksheetfunction_negbinomdist_Arg3 = New ElementResolverParameter("Arg3", DoubleType.Id, False)
        worksheetfunction_negbinomdist.Add(p_worksheetfunction_negbinomdist_Arg3)
        _actions.Add(worksheetfunction_negbinomdist)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NegBinomDist"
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
            Return "excel.negbinomdist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "negbinomdist"
        End Get
    End Property

    Public Class action_worksheetfunction_negbinomdist
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result whose TypeId equals ExcelWorksheetFunctionType.Id.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prevResult As Object = accessor.prev.result.Obj
            ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam and stays
            ' typed Object; this method does not check that the values are Doubles.
            Dim p_1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p_2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p_3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' This is a late-bound call with the three parsed values in positional order. An
            ' exception raised by NegBinomDist leaves Execute before result and resolved are set.
            Dim subject As Object = prevResult.NegBinomDist(p_1, p_2, p_3)
            accessor.result = DoubleType.Result(subject)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
