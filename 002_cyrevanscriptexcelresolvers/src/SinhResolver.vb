' Lets a script call Sinh on an Excel worksheet-function object with one numeric argument and
' receive a Double. InitializeMetadata declares the argument and then registers the action.
' Execute parses the script's first parameter, calls Sinh on the subject and wraps the number as a
' Double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SinhResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()


        Dim action_worksheetfunction_sinh = New action_worksheetfunction_sinh(0)

        ' The parameter is attached before the action is stored in _actions, so the registered
        ' action already carries its argument list, declared with the Double type id.
        Dim param_Arg1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_sinh.Add(param_Arg1)

        _actions.Add(action_worksheetfunction_sinh)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Sinh"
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
            Return "excel.sinh"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sinh"
        End Get
    End Property


    Public Class action_worksheetfunction_sinh
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            Dim this = accessor.prev.result.Obj
            ' The accessor's first parameter feeds Arg1 after parsing with
            ' ScriptUtils.ParseAccessorParam and goes to Sinh as parsed.
            Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' The subject does the computation; for example, an argument of 0 gives 0, since the
            ' hyperbolic sine of zero is zero.
            Dim result_raw = this.Sinh(Arg1)
            accessor.result = DoubleType.Result(result_raw)
            accessor.resolved = True

            Return accessor.result
        End Function


    End Class ' action_worksheetfunction_sinh

End Class ' SinhResovler
