' Exposes AutomaticLength on a callout format as an action rather than a value. Execute invokes
' the member on the live object and produces an empty result. The exported resolver declares the
' empty type as its result type and registers one action. That action accepts only previous
' results typed as a callout format.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutomaticLength"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutomaticLengthResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the only action, binding this element to callout format subjects.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_calloutformat_automaticlength As New action_calloutformat_automaticlength(ResolverActionAttributes.NORMAL)
		_actions.Add(action_calloutformat_automaticlength)

	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutomaticLength"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelCalloutFormatType.Id
		End Get
	End Property

	''' <summary>
	''' Declares the empty type as the result type, because the call produces no value for the
	''' script.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.automaticlength"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "automaticlength"
		End Get
	End Property

	Public Class action_calloutformat_automaticlength
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The result id passed here is the empty type, consistent with ResultTypeIds.
			MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Exact comparison of the previous step's type id with the callout format type; other
			' subjects return False.
			If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
				Return True
			End If

			Return False
		End Function


		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


			' The live callout format object comes from the previous step's result.
			Dim target As Object = accessor.prev.result.Obj
			' Late-bound call with no arguments, made on every Execute, since no setting check
			' exists.
			target.AutomaticLength()
			' Any return value of the call is discarded; the step always yields an empty result.
			accessor.result = EmptyType.Result()
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class
End Class
