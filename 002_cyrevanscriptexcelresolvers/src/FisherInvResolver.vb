' Exposes the worksheet function FisherInv to scripts as a MEF-exported IElementResolver.
' InitializeMetadata registers one action taking a single double parameter. CanHandle accepts the
' accessor only when the preceding result is tagged with the worksheet-function type id. Execute
' parses the one parameter, invokes FisherInv on the preceding object by late binding and wraps
' the return as a double result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FisherInvResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_worksheetfunction_fisherinv
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, Excel.ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is compared, so the object itself is
            ' never inspected before Execute calls it.
            If accessor.prev.result.TypeId = Excel.ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim x As Object = accessor.prev.result.Obj
            ' param1 is parsed into an Object and passed as is, so whatever type
            ' ScriptUtils.ParseAccessorParam yields is what the late-bound FisherInv receives.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Because x is Object, FisherInv is looked up by name at run time, and a missing
            ' member or a failing call surfaces as an exception from this line.
            Dim res = x.FisherInv(p1)
            accessor.result = DoubleType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_worksheetfunction_fisherinv(Nothing)
        ' The single double argument declared here corresponds to param1 read in Execute.
        Dim p1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        a0.Add(p1)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FisherInv"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return Excel.ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this same string, so the shared and instance identifiers agree.
            Return "excel.fisherinv"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fisherinv"
        End Get
    End Property
End Class
