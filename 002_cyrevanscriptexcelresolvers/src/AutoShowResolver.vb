' Lets a script call the AutoShow method of a pivot field with four arguments. Execute returns an
' empty result rather than a value. InitializeMetadata declares the parameters Type, Range, Count
' and Field in that order on the single action, and the engine fills accessor.param1 through
' param4 to match. Execute parses each parameter and passes all four in order to the late-bound
' call. The class is exported through MEF as an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class AutoShowResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_pivotfield_autoshow = New action_pivotfield_autoshow(0)
		' The order in which the parameters are added has to match the param1 to param4 reads in
		' Execute; reordering them would shift arguments in the AutoShow call.
		Dim pm1_Type As New ElementResolverParameter("Type", IntegerType.Id, False)
		action_pivotfield_autoshow.Add(pm1_Type)
		Dim pm2_Range As New ElementResolverParameter("Range", IntegerType.Id, False)
		action_pivotfield_autoshow.Add(pm2_Range)
		Dim pm3_Count As New ElementResolverParameter("Count", IntegerType.Id, False)
		action_pivotfield_autoshow.Add(pm3_Count)
		Dim pm4_Field As New ElementResolverParameter("Field", StringType.Id, False)
		action_pivotfield_autoshow.Add(pm4_Field)

		_actions.Add(action_pivotfield_autoshow)

	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoShow"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPivotFieldType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return EmptyType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autoshow"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autoshow"
		End Get
	End Property

	Public Class action_pivotfield_autoshow
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)

		End Sub


		''' <summary>
		''' The action is chosen only when the previous step produced a pivot field.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			Dim subject As Object = accessor.prev.result.Obj
			' Each raw accessor parameter goes through ParseAccessorParam before the call, and the
			' results are held as Object for late binding.
			Dim Typex As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim Rangex As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim Countx As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim Fieldx As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
			' The call is late-bound, so argument conversion and errors come from the pivot field
			' at run time.
			subject.AutoShow(Typex, Rangex, Countx, Fieldx)
			' The method yields nothing, so an empty result ends this step instead of returning
			' the subject.
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
