' Draws a random whole number between two bounds through Excel's RandBetween worksheet function
' and returns it as a double. InitializeMetadata registers one action on the WorksheetFunction
' subject with two parameters, Arg1 and Arg2, both of the generic object type. CanHandle requires
' the previous result to be a WorksheetFunction. Execute parses accessor.param1 and
' accessor.param2 with ScriptUtils.ParseAccessorParam, passes them in that order to RandBetween on
' that result's object and wraps the value with DoubleType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class RandBetweenResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_randbetween As New action_worksheetfunction_randbetween(ResolverActionAttributes.None)
        ' Arg1 is the lower bound and Arg2 the upper bound, declared in the order Execute reads
        ' param1 and param2.
        Dim param_action_worksheetfunction_randbetween_1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_randbetween.Add(param_action_worksheetfunction_randbetween_1)
        Dim param_action_worksheetfunction_randbetween_2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_randbetween.Add(param_action_worksheetfunction_randbetween_2)

        _actions.Add(action_worksheetfunction_randbetween)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RandBetween"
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
        Return "excel.randbetween"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "randbetween"
        End Get
    End Property

#End Region

#Region "RandBetween action"
    Public Class action_worksheetfunction_randbetween
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared; the bounds are not checked here.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Both raw parameters are parsed first, and the parsed values are passed through to
            ' the call unchanged.
            Dim param_action_worksheetfunction_randbetween_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_action_worksheetfunction_randbetween_2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' RandBetween returns a whole number from the first bound up to the second inclusive,
            ' so 1 and 6 give one of 1 through 6. Each Execute draws a fresh value, so repeating
            ' the step can give a different result.
            Dim o As Object = obj.RandBetween(param_action_worksheetfunction_randbetween_1, param_action_worksheetfunction_randbetween_2)

            ' The whole number comes back as Object and is wrapped as a double to match
            ' ResultTypeIds.
            accessor.result = DoubleType.Result(o)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
