' Resolves xlNumber, applied to a pivot field data type value, to the integer -4145.
' XlPivotFieldDataTypeResolver yields its subject type. The class is exported through MEF.
' InitializeMetadata adds one zero-argument action, which writes the integer result onto the
' accessor. Unlike xlDate's 2, this constant is negative, so code storing these values needs a
' signed integer.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class xlNumberResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These ids pair the data type subject with an integer result.
			MyBase.New("noparam", attributes, ExcelXlPivotFieldDataTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Calls with parameters are declined by returning False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The negative literal is passed directly to IntegerType.Result; no sign handling
			' happens here.
			Dim res = IntegerType.Result(-4145)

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
			Return "xlNumber"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlPivotFieldDataTypeType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlpivotfielddatatype.xlnumber"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

End Class
