' Resolves xlAfter on a pivot filter type value to the integer 33. MEF discovers it through the
' IElementResolver export. Its one action is registered in InitializeMetadata, accepts no
' arguments, and stores a new integer result on the accessor. Its Id,
' excel.xlpivotfiltertype.xlafter, shares its prefix with xlAfterOrEqualToResolver, whose value 34
' sits one above this one.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class xlAfterResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids here match SubjectTypeIds and ResultTypeIds of the
			' enclosing class.
			MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' A bare xlAfter is handled, and any parameters make the action decline.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Each call creates a fresh integer result holding the literal 33.
			Dim res = IntegerType.Result(33)

			accessor.result = res
			accessor.resolved = True

			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		Dim action0 As New action_noparam(128)
		_actions.Add(action0)
	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlAfter"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlPivotFilterTypeType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlpivotfiltertype.xlafter"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' The image key is the shared constant key, not a per-name key like the type resolvers use.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

End Class
