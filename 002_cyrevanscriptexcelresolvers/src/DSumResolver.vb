' Makes DSum available to scripts as a resolver that MEF discovers through the IElementResolver
' export. InitializeMetadata builds one action and declares three arguments on it: an Excel range,
' then two untyped objects. Execute takes the object from the previous step's result and turns
' each accessor parameter into a value with ScriptUtils.ParseAccessorParam. It then forwards those
' values to DSum and stores the outcome as a double result. CanHandle limits the action to steps
' whose previous result has the worksheet-function type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DSumResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act_dsum As New action_worksheetfunction_dsum(ResolverActionAttributes.Nothing)
            
		' The declared order Arg1, Arg2, Arg3 must match the param1, param2, param3 order used in
		' Execute.
		Dim param1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ExcelRangeType.Id, false)
		act_dsum.Add(param1)
            
		Dim param2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, false)
		act_dsum.Add(param2)
            
		Dim param3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, false)
		act_dsum.Add(param3)
            
		' Adding the action to _actions is what gives this resolver something to run.
		_actions.Add(act_dsum)
        
	End Sub
	Public Class action_worksheetfunction_dsum
		Inherits ElementResolverAction
        Public Sub New(attributes as ResolverActionAttributes)
		MyBase.New("worksheetfunction",attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Results of any other type are rejected here, so Execute only ever sees a
			' worksheet-function subject.
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject = accessor.prev.result.Obj

			Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
			' DSum's return value goes straight to DoubleType.Result without a check, and any
			' error it raises leaves Execute before resolved is set.
			Dim result = subject.DSum(arg1, arg2, arg3)
			accessor.result = DoubleType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DSum"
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
	''' <summary>
	''' Shared so the id is available without an instance; the TypeId property returns this same
	''' string.
	''' </summary>
	Public shared ReadOnly Property Id() As String
		Get
			Return "excel.dsum"
		End Get
    End Property
	Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
	Public Overrides ReadOnly Property ImageKeys As String
	Get
	Return "dsum"
	End Get
	End Property

End Class
