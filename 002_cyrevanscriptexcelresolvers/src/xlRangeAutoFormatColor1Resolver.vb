' Resolves xlRangeAutoFormatColor1, read from a value typed ExcelXlRangeAutoFormatType, to the
' constant integer 7. The class is exported through MEF as an IElementResolver. InitializeMetadata
' registers one NoIntellisense action carrying the same subject and result ids as the resolver
' properties. That action accepts only parameterless access and then stores and returns the
' integer.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlRangeAutoFormatColor1Resolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
		Dim resolverAction1 = New action_noparam(ResolverActionAttributes.NoIntellisense) 
		_actions.Add(resolverAction1)
	End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRangeAutoFormatColor1"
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
			' Dotted lowercase id under "excel.xlrangeautoformat"; TypeId forwards to it.
			Return "excel.xlrangeautoformat.xlrangeautoformatcolor1"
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
			' Returns False when the access carries any parameter.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
						ByVal context As ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' Yields 7 on each call; the 7 and Color2's 8 fall between Accounting3's 6 and the 13
			' of 3DEffects1.
			Dim result = IntegerType.Result(7)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
