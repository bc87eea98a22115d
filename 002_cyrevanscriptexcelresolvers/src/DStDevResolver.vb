' Registers DStDev as a script-callable resolver on the worksheet-function type and exports it
' through MEF as an IElementResolver. Its one action declares a range argument followed by two
' object arguments. The action runs only when the preceding step produced a worksheet-function
' object. It then parses the three accessor parameters, calls DStDev on that object and stores the
' value as a double result on the accessor. The resolver's metadata properties repeat the subject
' and result ids that the action receives in its constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DStDevResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act_dstdev As New action_worksheetfunction_dstdev(ResolverActionAttributes.Nothing)
            
		' The position of each Add call decides the order of the declared arguments. That order
		' must stay the same as the param1 to param3 order used in Execute.
		Dim param1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ExcelRangeType.Id, false)
		act_dstdev.Add(param1)
            
		Dim param2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, false)
		act_dstdev.Add(param2)
            
		Dim param3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, false)
		act_dstdev.Add(param3)
            
		' A resolver with an empty _actions list would have nothing to run, so this registration
		' is required.
		_actions.Add(act_dstdev)
        
	End Sub
	Public Class action_worksheetfunction_dstdev
		Inherits ElementResolverAction
        Public Sub New(attributes as ResolverActionAttributes)
		MyBase.New("worksheetfunction",attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' The check looks only at the type id of the previous result, not at its contents.
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject = accessor.prev.result.Obj

			Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
			' Any exception from DStDev is not handled here, so it propagates before
			' accessor.resolved is set.
			Dim result = subject.DStDev(arg1, arg2, arg3)
			accessor.result = DoubleType.Result(result)
			accessor.resolved = True
			' The value returned is the same wrapped double that is stored in accessor.result.
			Return accessor.result
		End Function
	End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DStDev"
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
	''' The shared id is the value that TypeId reports for every instance.
	''' </summary>
	Public shared ReadOnly Property Id() As String
		Get
			Return "excel.dstdev"
		End Get
    End Property
	Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
	Public Overrides ReadOnly Property ImageKeys As String
	Get
	Return "dstdev"
	End Get
	End Property

End Class
