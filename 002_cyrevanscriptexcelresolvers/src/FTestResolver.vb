' Exposes the worksheet-function FTest call to scripts as a resolver that MEF discovers through
' its IElementResolver export. InitializeMetadata registers one action with two object-typed
' parameters. When the previous step of an access chain yielded a worksheet-function object,
' CanHandle accepts it. Execute then parses both script arguments, invokes FTest on that object
' and stores the Double result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FTestResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is the only entry placed in _actions, so the resolver answers only on a
        ' worksheet-function subject.
        Dim action = New FTestResolver.action_worksheetfunction_ftest(0)
        ' Arg1 and Arg2 are declared in the same order in which Execute later reads
        ' accessor.param1 and accessor.param2.
        Dim param1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(param1)
        Dim param2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FTest"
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
            Return "excel.ftest"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ftest"
        End Get
    End Property

    Public Class action_worksheetfunction_ftest
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching is by type id alone; the object itself is not inspected here.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' The parsed arguments are passed through unchanged. Whatever FTest returns is wrapped
            ' by DoubleType.Result and marked resolved, so the chain can continue from it.
            Dim result = target.FTest(Arg1, Arg2)
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
