' Exposes the AutomaticStyles flag of an outline object to scripts as a boolean that can be read
' and written. The exported resolver carries the element metadata and registers one action. The
' action matches only when the previous step produced an outline. Execute then reads the flag into
' a boolean result, or assigns a new value and passes the outline on as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutomaticStyles"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutomaticStylesResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the only action, which handles outline subjects.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_outline_automaticstyles As New action_outline_automaticstyles(ResolverActionAttributes.NORMAL)
		_actions.Add(action_outline_automaticstyles)

	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutomaticStyles"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelOutlineType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.automaticstyles"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "automaticstyles"
		End Get
	End Property

	Public Class action_outline_automaticstyles
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the label "outline" with the outline subject id and the boolean result id.
			MyBase.New("outline", attributes, ExcelOutlineType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only an exact outline type id is accepted; any other subject returns False.
			If accessor.prev.result.TypeId = ExcelOutlineType.Id Then
				Return True
			End If

			Return False
		End Function


		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


			If accessor.isSettingValue Then
				' The boolean value is unquoted and kept as a String before the late-bound
				' assignment.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim target As Object = accessor.prev.result.Obj
				target.AutomaticStyles = val
				' After a write the step's result remains the outline, so an assignment expression
				' evaluates to the owning object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim target As Object = accessor.prev.result.Obj
				Dim value As Object = target.AutomaticStyles
				' A read wraps the property value as a boolean result, and resolved is set in both
				' branches.
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class
End Class
