' Exposes the worksheet function Fisher to scripts as a MEF-exported IElementResolver.
' InitializeMetadata registers one action that takes a single double parameter. CanHandle admits
' an accessor only when the previous result has the worksheet-function type id. Execute parses the
' parameter, calls Fisher on the previous object by late binding and stores the return as a double
' result, marking the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FisherResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_worksheetfunction_fisher
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, Excel.ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the previous result's type id, which the shared type
            ' Excel.ExcelWorksheetFunctionType supplies.
            If accessor.prev.result.TypeId = Excel.ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim x As Object = accessor.prev.result.Obj
            ' The parsed value is kept as Object and handed straight to the late-bound call
            ' without further conversion here.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The call on the Object-typed x is resolved by member name at run time, so the
            ' argument count must match what the subject's Fisher accepts or the call fails when
            ' it runs.
            Dim res = x.Fisher(p1)
            accessor.result = DoubleType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_worksheetfunction_fisher(Nothing)
        ' One double argument is declared, matching the single param1 that Execute reads.
        Dim p1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        a0.Add(p1)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Fisher"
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
            Return "excel.fisher"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' The instance TypeId defers to the shared Id so both report the same identifier.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fisher"
        End Get
    End Property
End Class
