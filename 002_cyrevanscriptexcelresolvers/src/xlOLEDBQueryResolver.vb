' Answers the xlOLEDBQuery member, read off a value typed ExcelXlQueryTypeType such as the one
' XlQueryType yields, with the fixed integer 5. The MEF Export attribute lets a composition
' container pick the class up as an IElementResolver. InitializeMetadata registers one action
' flagged NoIntellisense, whose CanHandle must accept the access before Execute writes the value.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlOLEDBQueryResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
		Dim resolverAction1 = New action_noparam(ResolverActionAttributes.NoIntellisense) 
		_actions.Add(resolverAction1)
	End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlOLEDBQuery"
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
			' Extends the "excel.xlquerytype" id of XlQueryTypeResolver with this member's name in
			' lower case.
			Return "excel.xlquerytype.xloledbquery"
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
			' Only a parameterless access passes; any argument makes this return False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' Same integer as xlRangeAutoFormatAccounting2 returns: values in this document are
			' distinct only among members of one subject type.
			Dim result = IntegerType.Result(5)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
