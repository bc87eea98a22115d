' Makes the MDeterm worksheet function callable from scripts when the preceding element is an
' Excel WorksheetFunction object, and returns a Double. InitializeMetadata registers a single
' action with one declared parameter, Arg1. Execute parses the script's first argument, calls
' MDeterm on the worksheet-function object, and stores the wrapped result on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class MDetermResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_worksheetfunction_mdeterm(Nothing)
        ' Arg1 is declared with ObjectType.Id. Execute reads it by position from accessor.param1,
        ' not by this name.
        Dim Parameter_MDeterm_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action1.Add(Parameter_MDeterm_Arg1)
        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "MDeterm"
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
            Return "excel.mdeterm"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mdeterm"
        End Get
    End Property

    Public Class action_worksheetfunction_mdeterm
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim owner = accessor.prev.result.Obj
            'local variable to refer each parameter
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim objResult = owner.MDeterm(arg1)


            ' The value is wrapped with DoubleType.Result, which agrees with ResultTypeIds and the
            ' action's declared result type. Marking the accessor resolved lets the chain continue
            ' from this number.
            accessor.result = DoubleType.Result(objResult)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
