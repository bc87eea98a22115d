' Makes the Weibull worksheet function available to scripts on an Excel WorksheetFunction object,
' with a double result. InitializeMetadata registers one action with four parameters: three
' double-typed and a boolean fourth. CanHandle accepts the action only after an element that
' produced a worksheet-function object. Execute parses all four arguments, makes a single
' late-bound call, and marks the accessor resolved. Unlike the WeekNum and Weekday resolvers,
' there is no branching on the argument count.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class WeibullResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_weibull As New action_worksheetfunction_weibull(Nothing)
        ' Arg1 to Arg3 are declared as DoubleType and Arg4 as BooleanType. The order here is the
        ' order Execute reads them as param1 to param4.
        Dim param1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_weibull.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_weibull.Add(param2)
        Dim param3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction_weibull.Add(param3)
        Dim param4 As New ElementResolverParameter("Arg4", BooleanType.Id, False)
        action_worksheetfunction_weibull.Add(param4)
        Me._actions.Add(action_worksheetfunction_weibull)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Weibull"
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
            Return "excel.weibull"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "weibull"
        End Get
    End Property

    Public Class action_worksheetfunction_weibull : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared against the worksheet-function type.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute takes the worksheet-function object from the previous result in the chain.
            Dim wsf As Object = accessor.prev.result.Obj
            ' All four parameters are parsed without checking how many were supplied, so every
            ' call passes four arguments.
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' wsf is typed Object, so Weibull is resolved at run time against whatever object the
            ' previous result holds.
            Dim resultVal As Object = wsf.Weibull(arg1, arg2, arg3, arg4)
            ' The return is wrapped as a double result, and the action always marks itself
            ' resolved.
            accessor.result = DoubleType.Result(resultVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
