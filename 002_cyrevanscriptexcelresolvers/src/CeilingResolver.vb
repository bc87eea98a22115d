' Exposes a two-argument Ceiling call on values typed ExcelWorksheetFunctionType, returning a
' DoubleType result. InitializeMetadata builds one action, attaches two DoubleType parameters
' named Arg1 and Arg2 in that order, and then registers it. Execute reads the arguments from the
' accessor's first and second parameter slots and invokes Ceiling by late binding on the wrapped
' object. There is no assignment path, so every Execute call performs the call.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CeilingResolver
Inherits AbstractExcelResolver


    ''' <summary>
    ''' Parameters are attached to the action before it goes into _actions. Their order, Arg1 then
    ''' Arg2, lines up with param1 and param2 in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_ceiling As New action_worksheetfunction_ceiling(ResolverActionAttributes.None)
        Dim param_action_worksheetfunction_ceiling_Arg1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_ceiling.Add(param_action_worksheetfunction_ceiling_Arg1)
        Dim param_action_worksheetfunction_ceiling_Arg2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_ceiling.Add(param_action_worksheetfunction_ceiling_Arg2)
        _actions.Add(action_worksheetfunction_ceiling)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Ceiling"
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
            Return "excel.ceiling"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CeilingResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ceiling"
        End Get
    End Property

    Public Class action_worksheetfunction_ceiling
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Gates only on the previous result being typed ExcelWorksheetFunctionType; the
            ' arguments are not inspected here.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Each raw accessor parameter goes through ParseAccessorParam, so the late-bound call
            ' receives parsed values typed as Object, and argument conversion happens at run time.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Arguments are passed positionally, Arg1 first and Arg2 second. The returned value is
            ' wrapped as a DoubleType result, and the accessor is marked resolved.
            Dim retVal As Object = subject.Ceiling(param1, param2)
            accessor.result = DoubleType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
