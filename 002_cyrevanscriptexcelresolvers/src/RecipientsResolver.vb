' Gives scripts read and write access to the Recipients member of an Excel routing slip, either as
' a whole or with one index argument. Execute branches first on whether the accessor is assigning
' a value, then on whether zero or one parameter was supplied. Reads wrap the returned value as a
' generic object, while writes assign and leave the routing slip itself as the result.
Imports System.ComponentModel.Composition

<Export(GetType(common.IElementResolver))> _
Public Class RecipientsResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim recipients As New action_routingslip_recipients(Nothing)
		' One Index parameter of the generic object type is declared; Execute also accepts the
		' member with no parameters.
		recipients.Add(New common.ElementResolverParameter("Index", common.ObjectType.Id, False))
		_actions.Add(recipients)
	End Sub

	Public Class action_routingslip_recipients
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("routingslip", attributes, ExcelRoutingSlipType.Id, common.ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelRoutingSlipType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The assigned value is converted to a string and passed through UndoubleQuotes
				' once, before either parameter branch uses it.
				Dim value = common.ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
				If accessor.Has0Params Then
					Dim excel_obj = accessor.prev.result.Obj
					excel_obj.Recipients = value

					' A write yields the routing slip, not the assigned value, so the element's
					' result keeps the subject's type.
					accessor.result = accessor.prev.result
					accessor.resolved = True

				ElseIf accessor.Has1Params Then
					Dim excel_obj = accessor.prev.result.Obj
					Dim index = common.ScriptUtils.ParseAccessorParam(accessor.param1)
					' The parsed index is passed as the argument of the indexed assignment.
					excel_obj.Recipients(index) = value

					accessor.result = accessor.prev.result
					accessor.resolved = True
				End If
			Else
				If accessor.Has0Params Then
					Dim excel_obj = accessor.prev.result.Obj
					Dim result = excel_obj.Recipients

					accessor.result = common.ObjectType.Result(result)
					accessor.resolved = True

				ElseIf accessor.Has1Params Then
					Dim excel_obj = accessor.prev.result.Obj
					Dim index = common.ScriptUtils.ParseAccessorParam(accessor.param1)
					Dim result = excel_obj.Recipients(index)

					accessor.result = common.ObjectType.Result(result)
					accessor.resolved = True
				End If
			End If
			' If neither zero nor one parameter was supplied, no branch marks the accessor
			' resolved, for reads or for writes.
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Recipients"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelRoutingSlipType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return common.ObjectType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.recipients"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "recipients"
		End Get
	End Property

End Class
