' Exposes a list object's SharePointURL as a script string through one MEF-exported resolver with
' a single action. The action accepts only when the previous element's result is a list object. It
' then reads the property by late binding and wraps it as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SharePointURLResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_listobject_sharepointurl(ResolverActionAttributes.None)
		_actions.Add(a1)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "SharePointURL"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelListObjectType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id
		End Get
	End Property

	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.sharepointurl"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "sharepointurl"
		End Get
	End Property

#Region "Actions"

#Region "ListObject.SharePointURL"
	' ListObject.SharePointURL
	Class action_listobject_sharepointurl
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("listobject", attributes, ExcelListObjectType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Dereferences accessor.prev.result without a check, so the previous element must
			' already be resolved.
			If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			' This is a late-bound read, so a missing or failing property surfaces as a run-time
			' error here.
			Dim xlSharePointURL = xlObj.SharePointURL
			' CStr turns the late-bound value into a String before wrapping, which keeps the
			' result consistent with StringType.Id in ResultTypeIds.
			accessor.result = StringType.Result(CStr(xlSharePointURL))
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#End Region

End Class
