' Exposes a parameterless script element, XlListObjectSourceType, that takes an Excel subject and
' yields a value typed as the list object source type group. The xlSrc constant resolvers are
' keyed on that type. The class is exported through MEF as an IElementResolver. InitializeMetadata
' adds one action to _actions, and that action's CanHandle and Execute accept the zero-argument
' form and produce the typed result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
   Public Class XlListObjectSourceTypeResolver
       Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' The group element uses ResolverActionAttributes.None; the constants beneath it are
		' flagged Const.
		Dim action_noparam = new action_noparam(ResolverActionAttributes.None)

		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlListObjectSourceType"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlListObjectSourceTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xllistobjectsourcetype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xllistobjectsourcetype"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' The subject and result ids must stay equal to the outer SubjectTypeIds and
               ' ResultTypeIds for the metadata to agree.
               MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlListObjectSourceTypeType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' With any argument present this returns False, so only the bare form resolves
               ' here.
               If accessor.Has0Params Then
                   Return True
               End If

               Return False
           End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim res As New Result()

			' The Result carries just the group's type id, which the member constants use as their
			' subject type.
			res.TypeId = ExcelXlListObjectSourceTypeType.Id

			' The accessor's result and resolved flag are set together, and the same object is
			' returned to the caller.
			accessor.result = res
			accessor.resolved = True

			Return accessor.result
		End Function
	End Class
End Class
