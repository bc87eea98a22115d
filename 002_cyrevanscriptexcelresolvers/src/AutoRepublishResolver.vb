' Exposes the AutoRepublish property of an Excel publish object to the script engine as a Boolean
' element. The MEF Export attribute publishes the class as an IElementResolver so that a container
' can discover it. InitializeMetadata registers its one action. That action accepts an accessor
' only when the previous step produced a publish object. It then either writes the property and
' passes the same object on, or reads the property and wraps it as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))>
Public Class AutoRepublishResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_publishobject_autorepublish = New action_publishobject_autorepublish(0)
		_actions.Add(action_publishobject_autorepublish)

	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoRepublish"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPublishObjectType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autorepublish"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autorepublish"
		End Get
	End Property

	Public Class action_publishobject_autorepublish
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, BooleanType.Id)

		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Dispatch depends only on the type id of the previous step's result, so any other
			' subject type is declined here.
			If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The Boolean value is turned into a String by UndoubleQuotes, and the late-bound
				' assignment below leaves its conversion to the property's type to runtime
				' binding.
				Dim objvalue As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

				Dim subject As Object = accessor.prev.result.Obj
				subject.AutoRepublish = objvalue

				' A set hands back the subject rather than the new value, so a script can keep
				' chaining on the same publish object.
				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else
				Dim subject As Object = accessor.prev.result.Obj
				Dim value As Object = subject.AutoRepublish
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

End Class
