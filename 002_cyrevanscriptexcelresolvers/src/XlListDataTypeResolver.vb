' Exposes a parameterless script element, XlListDataType, that takes an Excel subject and yields a
' value typed as the list data type group. The constant resolvers whose subject is that type can
' then be reached from it. The MEF Export attribute publishes the class as an IElementResolver.
' InitializeMetadata registers its single action in _actions, and that action's CanHandle and
' Execute accept the call and build the typed result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
   Public Class XlListDataTypeResolver
       Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' The group element is registered with ResolverActionAttributes.None, whereas the member
		' resolvers under it use Const.
		Dim action_noparam = new action_noparam(ResolverActionAttributes.None)

		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlListDataType"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlListDataTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xllistdatatype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xllistdatatype"
		End Get
	End Property

       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' These subject and result type ids repeat the outer SubjectTypeIds and
               ' ResultTypeIds; editing one pair without the other makes them disagree.
               MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlListDataTypeType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Only a call with zero parameters is accepted; any argument makes CanHandle return
               ' False.
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' Only TypeId is set, so the result identifies the group type rather than holding a
               ' computed value.
               Dim res As New Result()

               res.TypeId = ExcelXlListDataTypeType.Id

               ' The result is stored on the accessor and marked resolved before the same object
               ' is returned, so both paths see one result.
               accessor.result = res
               accessor.resolved = True

               Return accessor.result
           End Function
       End Class

End Class
