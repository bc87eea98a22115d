' Defines two exported resolvers for colour members of Excel objects. ForeColor covers fill, line
' and shadow formats through three nested actions, one per subject type. Each action tests the
' previous result's type id in CanHandle, then gets or sets the ForeColor member late bound. A
' read wraps the value as a colour-format result, while a write hands back the previous result.
' FormatColor is read-only. It accepts a colour-scale criterion and returns its FormatColor
' wrapped as a format-colour result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ForeColorResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers three actions in fill, line, shadow order. Each CanHandle tests a different type
	''' class, so the subject type of the previous result decides which one does the work.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_fillformat_forecolor As New action_fillformat_forecolor(0)
		_actions.Add(action_fillformat_forecolor)
		Dim action_lineformat_forecolor As New action_lineformat_forecolor(0)
		_actions.Add(action_lineformat_forecolor)
		Dim action_shadowformat_forecolor As New action_shadowformat_forecolor(0)
		_actions.Add(action_shadowformat_forecolor)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "ForeColor"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Subject types are reported as a single comma-separated string, in the same fill,
			' line, shadow order as the actions.
			Return ExcelFillFormatType.Id & "," & ExcelLineFormatType.Id & "," & ExcelShadowFormatType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelColorFormatType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.forecolor"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "forecolor"
		End Get
	End Property

	Public Class action_fillformat_forecolor
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, ExcelColorFormatType.Id)
		End Sub

		''' <summary>
		''' Accepts only a fill-format predecessor; line and shadow subjects are left to their own
		''' actions.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then Return True
			Return False
		End Function

		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			If accessor.isSettingValue Then
				' The incoming value is read through AnyVal and passed through UndoubleQuotes,
				' then assigned as a String to the late-bound ForeColor member.
				Dim value1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				oSrc = accessor.prev.result.Obj
				oSrc.ForeColor = value1
				' After a write the fill-format result stays current, so further elements keep
				' working on the fill.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				oSrc = accessor.prev.result.Obj
				Dim value1 As Object = oSrc.ForeColor
				' A read returns the colour-format object itself, wrapped so colour-format
				' elements can follow in the chain.
				accessor.result = ExcelColorFormatType.Result(value1)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	''' <summary>
	''' Same get/set logic as the fill-format action; only the accepted subject type and the first
	''' constructor argument differ.
	''' </summary>
	Public Class action_lineformat_forecolor
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, ExcelColorFormatType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then Return True
			Return False
		End Function

		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			If accessor.isSettingValue Then
				Dim value1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				oSrc = accessor.prev.result.Obj
				oSrc.ForeColor = value1
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				oSrc = accessor.prev.result.Obj
				Dim value1 As Object = oSrc.ForeColor
				accessor.result = ExcelColorFormatType.Result(value1)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	''' <summary>
	''' Same get/set logic again, this time for a shadow-format predecessor.
	''' </summary>
	Public Class action_shadowformat_forecolor
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, ExcelColorFormatType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelShadowFormatType.Id Then Return True
			Return False
		End Function

		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			If accessor.isSettingValue Then
				Dim value1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				oSrc = accessor.prev.result.Obj
				oSrc.ForeColor = value1
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				oSrc = accessor.prev.result.Obj
				Dim value1 As Object = oSrc.ForeColor
				accessor.result = ExcelColorFormatType.Result(value1)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' A read-only resolver for the FormatColor member of a colour-scale criterion, registered with one
''' action.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class FormatColorResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_colorscalecriterion_formatcolor As New action_colorscalecriterion_formatcolor(0)
		_actions.Add(action_colorscalecriterion_formatcolor)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "FormatColor"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelColorScaleCriterionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelFormatColorType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.formatcolor"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "formatcolor"
		End Get
	End Property

	Public Class action_colorscalecriterion_formatcolor
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("colorscalecriterion", attributes, ExcelColorScaleCriterionType.Id, ExcelFormatColorType.Id)
		End Sub

		''' <summary>
		''' Declines anything but a colour-scale criterion predecessor.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelColorScaleCriterionType.Id Then Return True
			Return False
		End Function

		''' <summary>
		''' No isSettingValue branch exists, so an assignment to this element still just reads
		''' FormatColor.
		''' </summary>
		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			oSrc = accessor.prev.result.Obj
			Dim value1 As Object = oSrc.FormatColor
			' The value is wrapped with ExcelFormatColorType, whose type id is what the result
			' will carry.
			accessor.result = ExcelFormatColorType.Result(value1)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class
