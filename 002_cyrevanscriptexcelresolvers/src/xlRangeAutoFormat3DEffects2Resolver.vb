' Resolves xlRangeAutoFormat3DEffects2, read from an ExcelXlRangeAutoFormatType value, to the
' constant integer 14. The class is exported through MEF as an IElementResolver.
' InitializeMetadata registers a single NoIntellisense action. That action's CanHandle admits only
' parameterless access, and Execute then records the constant on the accessor and marks it
' resolved.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlRangeAutoFormat3DEffects2Resolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
		Dim resolverAction1 = New action_noparam(ResolverActionAttributes.NoIntellisense) 
		_actions.Add(resolverAction1)
	End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRangeAutoFormat3DEffects2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlRangeAutoFormatType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			' Built as the "excel.xlrangeautoformat" prefix plus the lowercased member name;
			' TypeId returns this shared value.
			Return "excel.xlrangeautoformat.xlrangeautoformat3deffects2"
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
			MyBase.New(action_noparam.Name, attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Has0Params is the only condition; an argument list yields False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' Always 14, one above the 13 of xlRangeAutoFormat3DEffects1; the result is written
			' before resolved is set to True.
			Dim result = IntegerType.Result(14)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
