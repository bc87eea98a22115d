' Exposes the worksheet FVSchedule call to the script engine as a resolver that MEF exports under
' IElementResolver. InitializeMetadata registers one action with two parameters. When an element
' follows a worksheet-function value, CanHandle accepts it and Execute runs. Execute parses both
' accessor parameters, calls FVSchedule on the previous result's object and wraps the returned
' number as a double result. The accessor carries the state between these steps: prev.result is
' read, and result and resolved are written.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FVScheduleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_worksheetfunction_fvschedule(ResolverActionAttributes.None)
        ' Both parameters are declared as ObjectType rather than DoubleType, and they are
        ' forwarded to FVSchedule in the Arg1, Arg2 order.
        action1.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "FVSchedule"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.fvschedule"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the key in one place, and callers can also read it
            ' without an instance.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "fvschedule"
        End Get
    End Property

    Public Class action_worksheetfunction_fvschedule
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only when the element before it produced a worksheet-function
            ' value, the same id that SubjectTypeIds reports; any other type gives False.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim workItself = accessor.prev.result.Obj
            ' Each raw accessor parameter is parsed by ScriptUtils before the call, so FVSchedule
            ' receives parsed values rather than the raw accessor fields.
            Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim workResult = workItself.FVSchedule(param_1, param_2)

            ' The wrapped double is both stored on the accessor and returned, and resolved is set
            ' only after result holds it.
            accessor.result = DoubleType.Result(workResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
