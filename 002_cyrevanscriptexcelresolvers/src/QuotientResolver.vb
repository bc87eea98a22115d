' Calls Excel's Quotient worksheet function from a script with two arguments and returns the
' result as a double. InitializeMetadata registers one action on the WorksheetFunction subject and
' declares two parameters, Arg1 and Arg2, both of the generic object type. Execute runs the raw
' accessor.param1 and accessor.param2 through ScriptUtils.ParseAccessorParam. It passes them in
' that order to Quotient on the previous result's object and wraps the returned value with
' DoubleType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class QuotientResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_quotient As New action_worksheetfunction_quotient(ResolverActionAttributes.None)
        ' Arg1 is declared first and Arg2 second, matching the order in which Execute reads param1
        ' and param2. Both use ObjectType, so no numeric type is imposed at declaration.
        Dim param_action_worksheetfunction_quotient_1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_quotient.Add(param_action_worksheetfunction_quotient_1)
        Dim param_action_worksheetfunction_quotient_2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_quotient.Add(param_action_worksheetfunction_quotient_2)

        _actions.Add(action_worksheetfunction_quotient)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Quotient"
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
        Return "excel.quotient"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "quotient"
        End Get
    End Property

#End Region

#Region "Quotient action"
    Public Class action_worksheetfunction_quotient
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a WorksheetFunction result from the previous step qualifies; the arguments
            ' themselves are not inspected here.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Each raw parameter goes through ScriptUtils.ParseAccessorParam before the call, and
            ' the parsed values are passed on as they come back.
            Dim param_action_worksheetfunction_quotient_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_action_worksheetfunction_quotient_2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' Argument order matters, because Quotient returns the integer part of the first
            ' argument divided by the second. For example, 7 and 2 give 3, while 2 and 7 give 0.
            Dim o As Object = obj.Quotient(param_action_worksheetfunction_quotient_1, param_action_worksheetfunction_quotient_2)

            ' The Object from the call is handed straight to DoubleType.Result, so the declared
            ' double result type holds even though the value is a whole number.
            accessor.result = DoubleType.Result(o)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
