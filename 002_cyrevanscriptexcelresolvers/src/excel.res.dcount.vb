' Exposes the Excel worksheet function DCount to scripts, applying it to a WorksheetFunction
' object and returning a double. InitializeMetadata declares a range as the first argument and two
' object-typed arguments after it. CanHandle accepts the action only when the preceding element
' yielded a worksheet-function object. Execute parses all three accessor parameters in order,
' calls DCount on that object and wraps the value as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DCountResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_dcount As New action_worksheetfunction_dcount(ResolverActionAttributes.None)
        ' The declared order fixes the mapping used in Execute: Arg1 is param1, Arg2 is param2 and
        ' Arg3 is param3.
        action_worksheetfunction_dcount.Add(New ElementResolverParameter("Arg1", ExcelRangeType.Id, False))
        action_worksheetfunction_dcount.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        action_worksheetfunction_dcount.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        _actions.Add(action_worksheetfunction_dcount)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DCount"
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
            Return "excel.dcount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dcount"
        End Get
    End Property

    Public Class action_worksheetfunction_dcount
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Unlike the Db and Ddb actions, there is a single path here. Three parameters are
            ' always parsed and passed, and no argument count is checked.
            Dim r = accessor.prev.result.Obj
            Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim o = r.DCount(p0, p1, p2)
            ' Whatever DCount returns is wrapped as a double, matching the DoubleType.Id declared
            ' in ResultTypeIds.
            accessor.result = DoubleType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
