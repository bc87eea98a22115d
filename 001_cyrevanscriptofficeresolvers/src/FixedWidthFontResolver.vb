' Exposes FixedWidthFont on web-page-font values as a readable and writable string.
' InitializeMetadata registers one parameterless action. CanHandle requires a web page font from
' the preceding link. Execute writes the accessor's string, after UndoubleQuotes, into the
' property and keeps the font as the chain's value; otherwise it reads the property, converts it
' with CStr and wraps it as a string.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FixedWidthFontResolver
	Inherits AbstractOfficeResolver

       Protected Overrides Sub InitializeMetadata()
           ' The action takes no parameters, since only the property is read or assigned.
           Dim action_webpagefont_fixedwidthfont As New action_webpagefont_fixedwidthfont(0)

           _actions.Add(action_webpagefont_fixedwidthfont)
       End Sub

       #Region "FixedWidthFontResolver"

       Public Overrides ReadOnly Property Name As String
		Get
			Return "FixedWidthFont"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeWebPageFontType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			 Return "office.fixedwidthfont"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			 Return Id
		End Get
	End Property

	#End Region

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "fixedwidthfont"
           End Get
       End Property

       #Region "Actions"

	Public Class action_webpagefont_fixedwidthfont
	    Inherits ElementResolverAction
	    Public Sub New(attributes As ResolverActionAttributes)
	        MyBase.New("webpagefont", attributes, OfficeWebPageFontType.Id, StringType.Id)
		End Sub

		#Region "Handles"

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               ' Rejects every value whose type id is not the web-page-font id.
               If accessor.prev.result.TypeId = OfficeWebPageFontType.Id Then
                   Return True
               Else
                   Return False
               End If 
		End Function
		
		#End Region
	
		#Region "Execute"
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               If accessor.isSettingValue Then
		        ' The string is passed through UndoubleQuotes before assignment, so the property
		        ' receives that output rather than the raw StrVal.
		        Dim valRHS = UndoubleQuotes(accessor.value.StrVal)
		        Dim subjectObj = accessor.prev.result.Obj
		        subjectObj.FixedWidthFont = valRHS
		        ' Returning the prior result keeps the font as the chain's subject after the
		        ' write.
		        accessor.result = accessor.prev.result
		        accessor.resolved = True
		    Else
		        Dim subjectObj = accessor.prev.result.Obj
		        Dim resultObj As Object = subjectObj.FixedWidthFont
		        ' CStr converts the property's Object value to a String before it is tagged with
		        ' the string type id for later links.
		        accessor.result = StringType.Result(CStr(resultObj))
		        accessor.resolved = True
		    End If

			Return accessor.result
		End Function

		#End Region
	End Class

	#End Region

End Class
