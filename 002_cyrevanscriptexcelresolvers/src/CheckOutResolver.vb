' Registers, through a MEF export as an IElementResolver, a script element that calls CheckOut on
' a workbooks collection and yields an empty result. InitializeMetadata builds the one action with
' its Filename string parameter and adds it to _actions. At run time CanHandle accepts the action
' only when the preceding accessor produced a workbooks value. Execute then makes the call and
' marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CheckOutResolver
	Inherits AbstractExcelResolver
	Public Class action_workbooks_checkout
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, cyrevan.script.common.EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a workbooks value from the preceding element is accepted; any other type
			' returns False.
			If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim [object] As Object = accessor.prev.result.Obj
			Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

			' The target is typed Object, so CheckOut is bound at run time and a missing member
			' fails here with an exception.
			[object].CheckOut(param1)

			' The empty-type result tells the script that this call produces no value to chain
			' further.
			accessor.result = cyrevan.script.common.EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Protected Overrides Sub InitializeMetadata()
		Dim act_workbooks_checkout As New action_workbooks_checkout(ResolverActionAttributes.None)
		' Execute reads this Filename value from accessor.param1.
		Dim param1 As New ElementResolverParameter("Filename", StringType.Id, False)
		act_workbooks_checkout.Add(param1)
		_actions.Add(act_workbooks_checkout)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "CheckOut"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbooksType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.EmptyType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.checkout"
		End Get
	End Property

	''' <summary>
	''' TypeId returns the shared Id, so instances and static lookups use the same key.
	''' </summary>
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "checkout"
		End Get
	End Property
End Class
