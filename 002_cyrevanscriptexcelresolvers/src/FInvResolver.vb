' Exposes the worksheet function FInv to scripts as an IElementResolver, exported through MEF so
' it can be discovered without a direct reference. InitializeMetadata registers one action with
' three double-typed parameters. That action's CanHandle accepts an accessor only when the
' previous step's result carries the worksheet-function type id. Execute then takes that object,
' parses the three accessor parameters, calls FInv on it and stores the double result back on the
' accessor. The string properties at the end identify the resolver, its subject type and its
' result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FInvResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_worksheetfunction_finv
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, Excel.ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching uses the type id alone, so any earlier step tagged with the
            ' worksheet-function id is accepted, and any other id yields False.
            If accessor.prev.result.TypeId = Excel.ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim x As Object = accessor.prev.result.Obj
            ' Each raw parameter is parsed on its own, and the parsed values go to FInv in the
            ' same order as Arg1, Arg2 and Arg3 are declared in InitializeMetadata.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' x is typed Object, so this call is bound by name at run time, and a subject without
            ' a matching FInv fails only when this line executes.
            Dim res = x.FInv(p1, p2, p3)
            accessor.result = DoubleType.Result(res)
            ' The result is both stored on the accessor and returned, so a caller can read it from
            ' either place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_worksheetfunction_finv(Nothing)
        ' The three double parameters are declared in the order Execute passes them to FInv.
        Dim p1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        a0.Add(p1)
        Dim p2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        a0.Add(p2)
        Dim p3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        a0.Add(p3)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FInv"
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
            Return "excel.finv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so the type-level and instance-level identifiers
            ' cannot drift apart.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "finv"
        End Get
    End Property

End Class
