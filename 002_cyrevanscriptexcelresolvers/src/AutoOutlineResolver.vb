' Exposes AutoOutline on a range object to scripts. Execute performs a late-bound access on the
' range and wraps whatever comes back as a generic object result. The exported resolver holds the
' metadata and one action. That action accepts only previous results typed as a range and has no
' assignment branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutoOutline"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutoOutlineResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the single action, which binds this element to range subjects.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_range_autooutline As New action_range_autooutline(ResolverActionAttributes.NORMAL)
		_actions.Add(action_range_autooutline)

	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoOutline"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelRangeType.Id
		End Get
	End Property

	''' <summary>
	''' Declares the generic object type as the result, because the returned value is not given a
	''' more specific script type.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ObjectType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autooutline"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autooutline"
		End Get
	End Property

	Public Class action_range_autooutline
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Uses the range subject id and the generic object result id, matching the resolver's
			' metadata.
			MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only an exact range type id is accepted; every other subject returns False.
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then
				Return True
			End If

			Return False
		End Function


		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


			' Takes the live range object from the previous step's result.
			Dim target As Object = accessor.prev.result.Obj
			' Late-bound member access with no arguments, resolved at run time; the call is made
			' on every Execute, since there is no setting check.
			Dim value As Object = target.AutoOutline
			' Wraps the returned value as a generic object result so later steps receive a typed
			' result.
			accessor.result = ObjectType.Result(value)
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class
End Class
