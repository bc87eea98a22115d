' Turns XlPivotFieldOrientation, applied to an Excel subject, into a result whose only content is
' the orientation type id. The resolver is published to MEF as an IElementResolver. Its single
' action, added in InitializeMetadata, handles only parameterless use and stores the result on the
' accessor as resolved. xlColumnField, xlDataField, xlHidden, xlPageField and xlRowField all take
' this type id as their subject, so they resolve after this element.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class XlPivotFieldOrientationResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The result id passed here is the same id the constants above list as their
			' SubjectTypeIds.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotFieldOrientationType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' With one or more arguments this returns False, leaving the access for another action
			' or resolver.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim res As New Result()
			res.TypeId = ExcelXlPivotFieldOrientationType.Id

			' The result is stored and resolved is set to True before the method returns that same
			' stored object.
			accessor.result = res
			accessor.resolved = True

			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		Dim action0 As New action_noparam(0)
		_actions.Add(action0)
	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlPivotFieldOrientation"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelXlPivotFieldOrientationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlpivotfieldorientation"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlpivotfieldorientation"
		End Get
	End Property

End Class
