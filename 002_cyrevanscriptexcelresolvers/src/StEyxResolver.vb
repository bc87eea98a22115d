' Exposes a two-argument worksheet computation to the script engine. The MEF export lets a
' composition container discover the resolver as an IElementResolver. InitializeMetadata registers
' a single action that declares two object-typed arguments. At run time that action takes the
' worksheet-function object produced by the previous step of the accessor chain, calls StEyx on it
' with both parsed arguments, and wraps the outcome as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class StEyxResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

#Region "initialize actions"
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_steyx(Nothing)
        ' Parameters are added in call order, so Arg1 and Arg2 here correspond to accessor.param1
        ' and accessor.param2 in Execute.
        Dim param0 As IElementResolverParameter
        param0 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(param0)
        param0 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param0)
        _actions.Add(action)
    End Sub
#End Region

#Region "actions"
    Public Class action_worksheetfunction_steyx
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a chain whose previous step yielded the worksheet-function type is accepted,
            ' which is the same id handed to the base constructor as the subject type.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult = accessor.prev.result.Obj
            ' Each raw argument is run through ScriptUtils.ParseAccessorParam before use, and the
            ' two are passed to StEyx in the same order as they were declared in
            ' InitializeMetadata.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim res As Object
            res = prevResult.StEyx(param1, param2)
            ' Unlike a setter, this action replaces the chain's result with the computed double
            ' instead of passing the subject on.
            accessor.result = DoubleType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region

#Region "Metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "StEyx"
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
            Return "excel.steyx"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "steyx"
        End Get
    End Property
#End Region

End Class
