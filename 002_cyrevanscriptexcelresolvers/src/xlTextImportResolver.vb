' Answers the xlTextImport member of a value typed ExcelXlQueryTypeType, such as the one produced
' by XlQueryType, with the integer 6. The MEF Export attribute publishes the class as an
' IElementResolver. InitializeMetadata registers one NoIntellisense action. That action's
' CanHandle must accept the access before Execute writes the constant to the accessor.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlTextImportResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
		Dim resolverAction1 = New action_noparam(ResolverActionAttributes.NoIntellisense) 
		_actions.Add(resolverAction1)
	End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTextImport"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlQueryTypeType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			' Extends XlQueryTypeResolver's "excel.xlquerytype" id with the lowercased member
			' name.
			Return "excel.xlquerytype.xltextimport"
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
    Public Class action_noparam
		Inherits ElementResolverAction
		Shadows Const Name As String = "noparam"
		Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New(action_noparam.Name, attributes, ExcelXlQueryTypeType.Id, IntegerType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Any parameter on the access makes this return False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' 6, the largest of the three query-type constants here (xlWebQuery 4, xlOLEDBQuery
			' 5); it matches Accounting3's 6 only across different subject types.
			Dim result = IntegerType.Result(6)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
