' Maps the script member Received onto two different Excel subjects. On a mailer it is a boolean
' property read; on a worksheet function it is a call taking four or five arguments that yields a
' double. InitializeMetadata registers one action for each subject. Each action's CanHandle
' matches the previous result's type id, and its Execute reads from that result's object and
' writes a typed result into the accessor. The resolver advertises both subject ids and both
' result ids as comma-separated lists, in the same order as the actions.
Imports System.ComponentModel.Composition

<Export(GetType(common.IElementResolver))> _
Public Class ReceivedResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' The mailer action takes no parameters, so Received is read as a plain property.
		Dim received As New action_mailer_received(Nothing)
		_actions.Add(received)

		Dim wsf_received As New action_worksheetfunction_received(Nothing)
		' Five parameters are declared, all with the generic object type, but Execute only handles
		' calls that supply four or five of them.
		wsf_received.Add(New common.ElementResolverParameter("Arg1", common.ObjectType.Id, False))
		wsf_received.Add(New common.ElementResolverParameter("Arg2", common.ObjectType.Id, False))
		wsf_received.Add(New common.ElementResolverParameter("Arg3", common.ObjectType.Id, False))
		wsf_received.Add(New common.ElementResolverParameter("Arg4", common.ObjectType.Id, False))
		wsf_received.Add(New common.ElementResolverParameter("Arg5", common.ObjectType.Id, False))
		_actions.Add(wsf_received)
	End Sub

	Public Class action_mailer_received
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("mailer", attributes, ExcelMailerType.Id, common.BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelMailerType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			Dim spreadsheet = accessor.prev.result.Obj
			Dim result = spreadsheet.Received

			accessor.result = common.BooleanType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Public Class action_worksheetfunction_received
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, common.DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' Four arguments are tested first. Each raw parameter is parsed by ParseAccessorParam
			' and then passed positionally to the worksheet function's Received.
			If accessor.Has4Params Then
				Dim excel_obj = accessor.prev.result.Obj
				Dim arg1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim arg2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim arg3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim arg4 = common.ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim result = excel_obj.Received(arg1, arg2, arg3, arg4)

				accessor.result = common.DoubleType.Result(result)
				accessor.resolved = True
			ElseIf accessor.Has5Params Then
				Dim excel_obj = accessor.prev.result.Obj
				Dim arg1 = common.ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim arg2 = common.ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim arg3 = common.ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim arg4 = common.ScriptUtils.ParseAccessorParam(accessor.param4)
				Dim arg5 = common.ScriptUtils.ParseAccessorParam(accessor.param5)
				Dim result = excel_obj.Received(arg1, arg2, arg3, arg4, arg5)

				accessor.result = common.DoubleType.Result(result)
				accessor.resolved = True
			End If
			' With any other argument count neither branch runs, so resolved is not set here and
			' whatever result the accessor already held is returned.
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Received"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Order matches the action order in InitializeMetadata: mailer first, then worksheet
			' function.
			Return ExcelMailerType.Id & "," & ExcelWorksheetFunctionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Listed in the same order as the subject ids, so the mailer pairs with the boolean
			' and the worksheet function with the double.
			Return common.BooleanType.Id & "," & common.DoubleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.received"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "received"
		End Get
	End Property

End Class
