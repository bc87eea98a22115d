' Maps the member xlWebQuery, read off an ExcelXlQueryTypeType value such as XlQueryType's result,
' to the fixed integer 4. The class is exported via MEF as an IElementResolver. InitializeMetadata
' adds a single action flagged NoIntellisense. That action accepts only parameterless access,
' after which Execute places 4 on the accessor and returns it.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlWebQueryResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
		Dim resolverAction1 = New action_noparam(ResolverActionAttributes.NoIntellisense) 
		_actions.Add(resolverAction1)
	End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWebQuery"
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
			' Lowercase dotted id under "excel.xlquerytype"; TypeId returns it.
			Return "excel.xlquerytype.xlwebquery"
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
			' Refuses the access when any parameter is supplied.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' Always 4, lowest of the query-type constants (xlOLEDBQuery 5, xlTextImport 6);
			' resolved is set after the result is stored.
			Dim result = IntegerType.Result(4)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
