' Lets scripts call TrimMean on a worksheet-function object and get a Double back. The resolver
' declares one action with two parameters, an Object first and a Double second. CanHandle gates on
' the previous element's type id, and Execute forwards both parsed parameters to a late-bound
' TrimMean call. The wrapped result and the resolved flag are then left on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class TrimMeanResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameter order here fixes which accessor slot each argument comes from: Arg1 is read from
    ''' param1 and Arg2 from param2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_worksheetfunction_trimmean(ResolverActionAttributes.None)
        Dim p_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(p_Arg1)
        Dim p_Arg2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        a1.Add(p_Arg2)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TrimMean"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    ''' <summary>
    ''' This key is what TypeId reports; it is distinct from Name, which holds the function name
    ''' used for display.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.trimmean"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "trimmean"
        End Get
    End Property
    Public Class action_worksheetfunction_trimmean
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always reads exactly param1 and param2 and calls TrimMean with both, so there is no
        ''' shorter call shape as in Trend.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj()
            Dim param_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim r = obj.TrimMean(param_Arg1, param_Arg2)
            ' DoubleType.Result keeps the element's result type equal to ResultTypeIds, so later
            ' elements can resolve against a Double.
            accessor.result = DoubleType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
