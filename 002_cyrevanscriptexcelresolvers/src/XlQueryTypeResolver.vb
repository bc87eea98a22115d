' Exposes a member named XlQueryType on Excel-typed subjects whose value carries only the
' ExcelXlQueryTypeType id. That is the subject type that the xlOLEDBQuery, xlTextImport and
' xlWebQuery resolvers in this document are reached from. The MEF Export attribute publishes the
' class as an IElementResolver. InitializeMetadata registers its single action, and that action's
' CanHandle must accept the access before Execute fills the accessor.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlQueryTypeResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
		' Unlike the constant resolvers that share this subject type, the action is registered
		' with ResolverActionAttributes.None instead of NoIntellisense.
		Dim resolverAction1 = New action_noparam(ResolverActionAttributes.None) 
		_actions.Add(resolverAction1)
	End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlQueryType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlQueryTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlquerytype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String 
		Get
			Return "xlquerytype"
		End Get
	End Property
    Public Class action_noparam
		Inherits ElementResolverAction
		Shadows Const Name As String = "noparam"
		Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New(action_noparam.Name, attributes, ExcelType.Id, ExcelXlQueryTypeType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' Only TypeId is assigned here, so the result stands for the query-type kind itself
			' and not one of its integer constants.
			Dim result = New Result
            result.TypeId = ExcelXlQueryTypeType.Id
            accessor.result = result
			' The result is stored before resolved is set, and the same object is handed back to
			' the caller.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
