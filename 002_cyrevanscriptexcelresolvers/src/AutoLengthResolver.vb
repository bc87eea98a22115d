' Exposes the AutoLength setting of a callout format object to scripts as a read-only value typed
' as an Office tri-state. The exported resolver supplies the name, id and type metadata and
' registers one action. That action accepts only a step whose previous result is a callout format,
' and it reads the property from the underlying object. Execute has no setting branch, so every
' call reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.office
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutoLength"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutoLengthResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the only action, which binds this element to callout format subjects.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_calloutformat_autolength As New action_calloutformat_autolength(ResolverActionAttributes.NORMAL)
		_actions.Add(action_calloutformat_autolength)

	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoLength"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelCalloutFormatType.Id
		End Get
	End Property

	''' <summary>
	''' Declares the result as the Office tri-state type rather than boolean, matching the wrapping
	''' done in Execute.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoTriStateType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autolength"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autolength"
		End Get
	End Property

	Public Class action_calloutformat_autolength
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids here must stay in step with SubjectTypeIds and
			' ResultTypeIds above.
			MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, OfficeMsoTriStateType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only an exact match on the callout format type id is accepted; every other id
			' returns False.
			If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
				Return True
			End If

			Return False
		End Function


		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


			' The previous step's wrapped result supplies the live object whose property is read.
			Dim target As Object = accessor.prev.result.Obj
			' Late-bound property read, resolved at run time against the object held in target.
			Dim value As Object = target.AutoLength
			' Wraps the raw value as a tri-state result and marks the accessor resolved, whether
			' or not an assignment was requested.
			accessor.result = OfficeMsoTriStateType.Result(value)
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class
End Class
