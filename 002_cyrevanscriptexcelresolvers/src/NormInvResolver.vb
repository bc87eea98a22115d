' Exposes the worksheet function NormInv to scripts as the element resolver with id
' "excel.norminv", producing a Double. The class is MEF-exported as an IElementResolver. It
' registers one action whose metadata lists three Double arguments. CanHandle admits the element
' only after a worksheet-function object. Execute parses the three accessor parameters in order,
' calls NormInv on that object and records the wrapped Double result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NormInvResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_norminv = New action_worksheetfunction_norminv(0)
        Dim param As ElementResolverParameter = Nothing
        ' The order Arg1, Arg2, Arg3 must match the param1, param2, param3 order Execute passes to
        ' NormInv.
        param = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action.Add(param)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NormInv"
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
            Return "excel.norminv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "norminv"
        End Get
    End Property
    Public Class action_worksheetfunction_norminv
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' True only when the previous element's result has the worksheet-function type id; every
        ''' other type returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev

            If prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' No type check happens here; the subject is assumed to be the worksheet-function object
        ''' that CanHandle accepted. Each parameter is parsed by ScriptUtils.ParseAccessorParam and
        ''' passed positionally. The result is wrapped with DoubleType.Result, matching
        ''' ResultTypeIds, and the accessor is flagged resolved before the result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim result = subject.NormInv(param1, param2, param3)
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
