' Exposes the worksheet-function DStDevP call to the script engine as a resolver that MEF can
' discover through its IElementResolver export. InitializeMetadata registers a single action with
' three declared arguments: the first is typed as an Excel range and the other two as any object.
' At run time the action accepts a step only when the previous result carries the
' worksheet-function type id. It passes the three parsed arguments to DStDevP on that object and
' wraps the return value as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DStDevPResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act_dstdevp As New action_worksheetfunction_dstdevp(ResolverActionAttributes.Nothing)
            
		' Execute reads accessor.param1, param2 and param3 in the same order these parameters are
		' added, so reordering the Add calls changes which value lands in which position of
		' DStDevP.
		Dim param1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ExcelRangeType.Id, false)
		act_dstdevp.Add(param1)
            
		Dim param2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, false)
		act_dstdevp.Add(param2)
            
		Dim param3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, false)
		act_dstdevp.Add(param3)
            
		' The resolver exposes only what is added to _actions, so without this line it would offer
		' no action.
		_actions.Add(act_dstdevp)
        
	End Sub
	Public Class action_worksheetfunction_dstdevp
		Inherits ElementResolverAction
        Public Sub New(attributes as ResolverActionAttributes)
		' The subject and result ids given here match SubjectTypeIds and ResultTypeIds further
		' down, which keeps the action and the resolver's metadata in agreement.
		MyBase.New("worksheetfunction",attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Any other type id on the previous result makes this action decline, even if that
			' object also has a DStDevP member.
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject = accessor.prev.result.Obj

			Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim result = subject.DStDevP(arg1, arg2, arg3)
			accessor.result = DoubleType.Result(result)
			' Nothing here catches errors, so a failure inside DStDevP leaves Execute before
			' resolved is set to True.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DStDevP"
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
	''' Shared, so the id can be read without an instance; TypeId returns this same string.
	''' </summary>
	Public shared ReadOnly Property Id() As String
		Get
			Return "excel.dstdevp"
		End Get
    End Property
	Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
	Public Overrides ReadOnly Property ImageKeys As String
	Get
	Return "dstdevp"
	End Get
	End Property

End Class
