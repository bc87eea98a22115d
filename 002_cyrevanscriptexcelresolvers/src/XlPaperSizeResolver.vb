Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "xlPaperSize"
''' <summary>
''' xlPaperSize Property as XlPaperSize
''' Returns or sets the size of the paper page setting for the worksheet.
''' ss
''' <example">This example sets the paper size for <c>Sheet1</c> to legal.
''' <code>
'''   Worksheets("Sheet1").PageSetup.PaperSize = XlPaperSize.xlPaperLegal
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class XlPaperSizeResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the only action this resolver answers with. Without it no script reference to
	''' "XlPaperSize" can match, and every constant resolver below follows the same one-action
	''' pattern.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Scripts reach the enumeration by this exact name. The constant resolvers do not
			' refer to it by name, only through the type id it produces.
			Return "XlPaperSize"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' This id is the SubjectTypeIds of every xlPaper constant resolver in this file.
			' Changing it here without changing them detaches all of those constants from the
			' enumeration.
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The enumeration hangs directly off the spreadsheet type, so it is the first step
			' of a chain that ends at one of the paper constants.
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lower-case dotted key. Each constant's Id extends it with one more segment.
			Return "excel.xlpapersize"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId hands back the shared Id, so the instance and static ids cannot drift
			' apart.
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' Uses its own image key rather than "constant", so the enumeration is shown
			' differently from its members.
			Return "xlpapersize"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The arguments are name, attributes, subject type and result type. This action
			' starts from the spreadsheet type and yields the paper-size enumeration type.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPaperSizeType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a bare reference with no arguments is accepted. A call with any arguments
			' falls through to False, and this action leaves it to other actions.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' The Result carries a type id and no value. Its only job is to make the next
			' member access resolve against ExcelXlPaperSizeType, for example XlPaperSize
			' followed by xlPaperA4.
			Dim resultValue As Result
			resultValue = New Result()
			resultValue.TypeId = ExcelXlPaperSizeType.Id
			accessor.result = resultValue
			' The result is stored before resolved is set, so the accessor is never marked
			' resolved while its result is still empty.
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperA3"
' =======================================================================================================================================
' xlPaperA3 (Constant)				    	Uses A3 paper (297 by 420 mm). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperA3 Property as XlConstant
''' xlPaperA3 (Constant)	Uses A3 paper (297 by 420 mm). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on A3.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperA3
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperA3Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperA3 constant. Like every constant here, it holds no state and
	''' registers a single no-argument action.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperA3"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The constant evaluates to a plain integer, so scripts can assign or compare it
			' like any other number.
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' This must equal the enumeration's ResultTypeIds. Otherwise xlPaperA3 cannot be
			' reached as a member of XlPaperSize.
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperA3"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Subject and result are the reverse of the enumeration action. It starts from
			' ExcelXlPaperSizeType and yields an integer, which ends the chain.
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Any argument list makes this return False, so a reference such as xlPaperA3(1)
			' is not handled here.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' The value is fixed here, not derived: xlPaperA3 gives 8. The file is ordered by
			' name, not by value, so a neighbour's number says nothing about this one.
			Dim resultValue As Result = IntegerType.Result(8)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperA4"
' =======================================================================================================================================
' xlPaperA4 (Constant)    	Uses the A4 paper size (mentioned above). This is the default setting in Microsoft Excel, although some locales use other settings as a default.
' =======================================================================================================================================
''' <summary>
''' xlPaperA4 Property as XlConstant
''' xlPaperA4 (Constant)	Uses the A4 paper size (mentioned above). This is the default setting in Microsoft Excel, although some locales use other settings as a default.
''' ss
''' <example">This example prints the worksheet named "Annual" on A4.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperA4
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperA4Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperA4, with the same single no-argument action as the other constants.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperA4"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Links xlPaperA4 under the XlPaperSize enumeration. It must match the enumeration's
	''' result type id.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperA4"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Rejects any reference that carries arguments.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperA4 evaluates to 9, one above A3's 8. The A-series values here run from 8
			' for A3 to 11 for A5.
			Dim resultValue As Result = IntegerType.Result(9)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperA4Small"
' =======================================================================================================================================
' xlPaperA4Small (Constant)    		Uses the A4 small paper size (210 by 297 mm). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperA4Small Property as XlConstant
''' xlPaperA4Small (Constant)	Uses the A4 small paper size (210 by 297 mm). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on A4 small.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperA4Small
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperA4SmallResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperA4Small. It has the same 210 by 297 mm size as A4 but is a separate
	''' constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperA4Small"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Hangs under the paper-size enumeration like its siblings.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpapera4small"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the no-argument form is handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperA4Small evaluates to 10. It shares A4's dimensions but not A4's value of
			' 9, so code must test the number and not the size.
			Dim resultValue As Result = IntegerType.Result(10)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperA5"
' =======================================================================================================================================
' xlPaperA5 (Constant)    	Uses the A5 paper size (148 by 210 mm). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperA5 Property as XlConstant
''' xlPaperA5 (Constant)	Uses the A5 paper size (148 by 210 mm). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on A5.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperA5
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperA5Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperA5 constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperA5"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Its subject is the paper-size enumeration, so it is resolved only after XlPaperSize.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpapera5"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Returns False as soon as arguments are present.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperA5 evaluates to 11, the last of the consecutive A-series values 8 to 11.
			Dim resultValue As Result = IntegerType.Result(11)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperB4"
' =======================================================================================================================================
' xlPaperB4 (Constant)    	Uses the B4 paper size (250 by 354 mm). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperB4 Property as XlConstant
''' xlPaperB4 (Constant)	Uses the B4 paper size (250 by 354 mm). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on B4.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperB4
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperB4Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperB4 constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperB4"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to XlPaperSize.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperb4"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Accepts only a bare reference.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperB4 evaluates to 12, and B5 follows at 13. The two B sizes sit directly
			' after the A-series block.
			Dim resultValue As Result = IntegerType.Result(12)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperB5"
' =======================================================================================================================================
' xlPaperB5 (Constant)    	Uses the B5 paper size (176 by 250 mm). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperB5 Property as XlConstant
''' xlPaperB5 (Constant)	Uses the B5 paper size (176 by 250 mm). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on B5.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperB5
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperB5Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperB5 constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperB5"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Same enumeration subject as every other paper constant.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperb5"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' No arguments allowed. Any argument list is left unhandled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperB5 evaluates to 13, one above B4's 12.
			Dim resultValue As Result = IntegerType.Result(13)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperCsheet"
' =======================================================================================================================================
' xlPaperCsheet (Constant)    	Uses C paper (17 by 22 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperCsheet Property as XlConstant
''' xlPaperCsheet (Constant)	Uses C paper (17 by 22 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on C sheet.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperCsheet
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperCsheetResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperCsheet, the first of the C, D and E sheet constants.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperCsheet"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpapercsheet"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the zero-argument form resolves.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperCsheet evaluates to 24. C, D and E sheets take 24, 25 and 26, after the
			' envelope block of 19 to 23.
			Dim resultValue As Result = IntegerType.Result(24)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperDsheet"
' =======================================================================================================================================
' xlPaperDsheet (Constant)    	Uses D paper (22 by 34 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperDsheet Property as XlConstant
''' xlPaperDsheet (Constant)	Uses D paper (22 by 34 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on D sheet.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperDsheet
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperDsheetResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperDsheet constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperDsheet"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Hangs under XlPaperSize like the other sheet sizes.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperdsheet"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' A reference with arguments is not handled by this action.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperDsheet evaluates to 25, between C sheet at 24 and E sheet at 26.
			Dim resultValue As Result = IntegerType.Result(25)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperEnvelope9"
' =======================================================================================================================================
' xlPaperEnvelope9 (Constant)    	Uses a #9 envelope (3 7/8 by 8 7/8 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperEnvelope9 Property as XlConstant
''' xlPaperEnvelope9 (Constant)	Uses a #9 envelope (3 7/8 by 8 7/8 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on an envelope #9.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperEnvelope9
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperEnvelope9Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperEnvelope9, the lowest-numbered envelope constant here.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperEnvelope9"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperenvelope9"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the no-argument form is accepted.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperEnvelope9 evaluates to 19. The envelope numbers are not consecutive, but
			' their values are: #9, #10, #11, #12 and #14 give 19, 20, 21, 22 and 23.
			Dim resultValue As Result = IntegerType.Result(19)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperEnvelope10"
' =======================================================================================================================================
' xlPaperEnvelope10 (Constant)    	Uses a #10 envelope (4 1/8 by 9 1/2 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperEnvelope10 Property as XlConstant
''' xlPaperEnvelope10 (Constant)	Uses a #10 envelope (4 1/8 by 9 1/2 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on a #10 envelope.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperEnvelope10
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperEnvelope10Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperEnvelope10 constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperEnvelope10"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Same enumeration subject as the other envelopes.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperenvelope10"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Returns False whenever arguments are supplied.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperEnvelope10 evaluates to 20, not 10. The envelope number in the name is
			' not the value.
			Dim resultValue As Result = IntegerType.Result(20)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperEnvelope11"
' =======================================================================================================================================
' xlPaperEnvelope11 (Constant)    	Uses a #11 envelope (4 1/2 by 10 3/8 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperEnvelope11 Property as XlConstant
''' xlPaperEnvelope11 (Constant)	Uses a #11 envelope (4 1/2 by 10 3/8 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on a #11 envelope.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperEnvelope11
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperEnvelope11Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperEnvelope11 constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperEnvelope11"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Ties this constant to XlPaperSize.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperenvelope11"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a bare reference resolves.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperEnvelope11 evaluates to 21.
			Dim resultValue As Result = IntegerType.Result(21)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperEnvelope12"
' =======================================================================================================================================
' xlPaperEnvelope12 (Constant)    	Uses a #12 envelope (4 3/4 by 11 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperEnvelope12 Property as XlConstant
''' xlPaperEnvelope12 (Constant)	Uses a #12 envelope (4 3/4 by 11 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on a #12 envelope.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperEnvelope12
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperEnvelope12Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperEnvelope12 constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperEnvelope12"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperenvelope12"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Any argument list is rejected.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperEnvelope12 evaluates to 22.
			Dim resultValue As Result = IntegerType.Result(22)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperEnvelope14"
' =======================================================================================================================================
' xlPaperEnvelope14 (Constant)    	Uses a #14 envelope (5 by 11 1/2 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperEnvelope14 Property as XlConstant
''' xlPaperEnvelope14 (Constant)	Uses a #14 envelope (5 by 11 1/2 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on a #14 envelope.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperEnvelope14
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperEnvelope14Resolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperEnvelope14. It directly follows #12 in this file.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperEnvelope14"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Hangs under XlPaperSize like the other envelopes.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperenvelope14"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the zero-argument form is handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperEnvelope14 evaluates to 23, the next value after #12's 22, even though
			' the envelope number jumps by two.
			Dim resultValue As Result = IntegerType.Result(23)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperEsheet"
' =======================================================================================================================================
' xlPaperEsheet (Constant)    	Uses E paper (34 by 44 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperEsheet Property as XlConstant
''' xlPaperEsheet (Constant)	Uses E paper (34 by 44 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on E sheet.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperEsheet
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperEsheetResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperEsheet, the largest of the lettered sheet sizes.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperEsheet"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpapereshee"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' References with arguments fall through to False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperEsheet evaluates to 26, after D sheet's 25.
			Dim resultValue As Result = IntegerType.Result(26)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperExecutive"
' =======================================================================================================================================
' xlPaperExecutive (Constant)    	Uses the executive paper size (7 1/4 by 10 1/2 in).
' =======================================================================================================================================
''' <summary>
''' xlPaperExecutive Property as XlConstant
''' xlPaperExecutive (Constant)	Uses the executive paper size (7 1/4 by 10 1/2 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on the executive paper size.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperExecutive
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperExecutiveResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperExecutive constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperExecutive"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Same enumeration subject as its siblings.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperexecutive"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a bare reference is accepted.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperExecutive evaluates to 7, just below A3's 8.
			Dim resultValue As Result = IntegerType.Result(7)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperFanfoldLegalGerman"
' =======================================================================================================================================
' xlPaperFanfoldLegalGerman (Constant)    	German legal fanfold (8 1/2 by 13 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperFanfoldLegalGerman Property as XlConstant
''' xlPaperFanfoldLegalGerman (Constant)	German legal fanfold (8 1/2 by 13 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on a German legal fanfold.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperFanfoldLegalGerman
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperFanfoldLegalGermanResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperFanfoldLegalGerman. Its 8 1/2 by 13 in size is the same as folio.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperFanfoldLegalGerman"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Ties this constant to XlPaperSize.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperfanfoldlegalgerman"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Rejects any call form with arguments.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperFanfoldLegalGerman evaluates to 41, while folio, with the same
			' dimensions, is 14. The two are told apart only by this number.
			Dim resultValue As Result = IntegerType.Result(41)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperFanfoldStdGerman"
' =======================================================================================================================================
' xlPaperFanfoldStdGerman (Constant)    	German standard fanfold (8 1/2 by 12 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperFanfoldStdGerman Property as XlConstant
''' xlPaperFanfoldStdGerman (Constant)	German standard fanfold (8 1/2 by 12 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on a German standard fanfold.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperFanfoldStdGerman
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperFanfoldStdGermanResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperFanfoldStdGerman constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperFanfoldStdGerman"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperfanfoldstdgerman"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the zero-argument form resolves.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperFanfoldStdGerman evaluates to 40, one below the legal fanfold's 41.
			Dim resultValue As Result = IntegerType.Result(40)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperFolio"
' =======================================================================================================================================
' xlPaperFolio (Constant)    	Uses folio paper (8 1/2 by 13 in).
' =======================================================================================================================================
''' <summary>
''' xlPaperFolio Property as XlConstant
''' xlPaperFolio (Constant)	Uses folio paper (8 1/2 by 13 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on folio paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperFolio
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperFolioResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperFolio. From here on the resolvers build their action with 128
	''' instead of 0, and that number is passed on as the action's attributes unchanged.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperFolio"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Hangs under XlPaperSize like the other constants.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperfolio"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Arguments of any kind make this return False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperFolio evaluates to 14. The German legal fanfold has the same 8 1/2 by 13
			' in size but the value 41.
			Dim resultValue As Result = IntegerType.Result(14)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperLedger"
' =======================================================================================================================================
' xlPaperLedger (Constant)    	Uses ledger paper (17 by 11 in).
' =======================================================================================================================================

''' <summary>
''' xlPaperLedger Property as XlConstant
''' xlPaperLedger (Constant)	Uses ledger paper (17 by 11 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on ledger paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperLedger
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperLedgerResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperLedger. Its stated size, 17 by 11 in, is tabloid turned sideways.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperLedger"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperledger"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a bare reference is accepted.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperLedger evaluates to 4, and tabloid is 3. Swapping width and height gives
			' a different constant, not the same one.
			Dim resultValue As Result = IntegerType.Result(4)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperLegal"
' =======================================================================================================================================
' xlPaperLegal (Constant)    	Uses legal paper (8 1/2 by 14 in).	
' =======================================================================================================================================

''' <summary>
''' xlPaperLegal Property as XlConstant
''' xlPaperLegal (Constant)	Uses legal paper (8 1/2 by 14 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on legal paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperLegal
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperLegalResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperLegal constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperLegal"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Same enumeration subject as its siblings.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperlegal"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' No-argument references only.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperLegal evaluates to 5.
			Dim resultValue As Result = IntegerType.Result(5)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperLetter"
' =======================================================================================================================================
' xlPaperLetter (Constant)    	Uses letter paper (8 1/2 by 11 in).
' =======================================================================================================================================

''' <summary>
''' xlPaperLetter Property as XlConstant
''' xlPaperLetter (Constant)	Uses letter paper (8 1/2 by 11 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on letter paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperLetter
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperLetterResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperLetter, whose value is the lowest in this file.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperLetter"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Ties this constant to XlPaperSize.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperletter"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Returns False when arguments are present.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperLetter evaluates to 1. The integer alone does not say which enumeration
			' it came from, because xlParamTypeChar also evaluates to 1.
			Dim resultValue As Result = IntegerType.Result(1)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperLetterSmall"
' =======================================================================================================================================
' xlPaperLetterSmall (Constant)   	Uses letter small paper (8 1/2 by 11 in).
' =======================================================================================================================================
''' <summary>
''' xlPaperLetterSmall Property as XlConstant
''' xlPaperLetterSmall (Constant)	Uses letter small paper (8 1/2 by 11 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on letter small paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperLetterSmall
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperLetterSmallResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperLetterSmall, listed with the same 8 1/2 by 11 in size as letter.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperLetterSmall"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperlettersmall"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the zero-argument form is handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperLetterSmall evaluates to 2, letter is 1 and note is 18. All three share 8
			' 1/2 by 11 in, so only the value separates them.
			Dim resultValue As Result = IntegerType.Result(2)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperNote"
' =======================================================================================================================================
' xlPaperNote (Constant)    	Uses note paper (8 1/2 by 11 in). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperNote Property as XlConstant
''' xlPaperNote (Constant)	Uses note paper (8 1/2 by 11 in). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on note paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperNote
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperNoteResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperNote, another 8 1/2 by 11 in size.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperNote"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Hangs under XlPaperSize like the other constants.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpapernote"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' A reference with arguments is not handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperNote evaluates to 18, far from letter's 1 despite the same dimensions.
			Dim resultValue As Result = IntegerType.Result(18)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperQuarto"
' =======================================================================================================================================
' xlPaperQuarto (Constant)    	Uses quarto paper (215 by 275 mm). This value is not available before Microsoft Excel 2000.
' =======================================================================================================================================
''' <summary>
''' xlPaperQuarto Property as XlConstant
''' xlPaperQuarto (Constant)	Uses quarto paper (215 by 275 mm). This value is not available before Microsoft Excel 2000.
''' ss
''' <example">This example prints the worksheet named "Annual" on quarto paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperQuarto
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperQuartoResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperQuarto constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperQuarto"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperquarto"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a bare reference resolves.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperQuarto evaluates to 15, directly after folio's 14.
			Dim resultValue As Result = IntegerType.Result(15)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperStatement"
' =======================================================================================================================================
' xlPaperStatement (Constant)    	Uses statement paper (5 1/2 by 8 1/2 in).
' =======================================================================================================================================
''' <summary>
''' xlPaperStatement Property as XlConstant
''' xlPaperStatement (Constant)	Uses statement paper (5 1/2 by 8 1/2 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on statement paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperStatement
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperStatementResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlPaperStatement constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperStatement"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Same enumeration subject as every paper constant.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperstatement"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Any argument list is rejected.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperStatement evaluates to 6, between legal's 5 and executive's 7.
			Dim resultValue As Result = IntegerType.Result(6)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperTabloid"
' =======================================================================================================================================
' xlPaperTabloid (Constant)    		Uses tabloid paper (11 by 17 in).
' =======================================================================================================================================
''' <summary>
''' xlPaperTabloid Property as XlConstant
''' xlPaperTabloid (Constant)	Uses tabloid paper (11 by 17 in).
''' ss
''' <example">This example prints the worksheet named "Annual" on tabloid paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperTabloid
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperTabloidResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperTabloid. It is the upright form of the ledger size.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperTabloid"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Ties this constant to XlPaperSize.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpapertabloid"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the zero-argument form is accepted.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperTabloid evaluates to 3, while the sideways ledger is 4.
			Dim resultValue As Result = IntegerType.Result(3)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlPaperUser"
' =======================================================================================================================================
' xlPaperUser (Constant)    	User-defined.

' =======================================================================================================================================

''' <summary>
''' xlPaperUser Property as XlConstant
''' xlPaperUser (Constant)	User-defined.
''' ss
''' <example">This example prints the worksheet named "Annual" on custom size paper.
''' <code>
'''   Worksheets("Annual").PageSetup.PaperSize = xlPaperUser
'''   Worksheets("Annual").PrintOut
''' </code></example>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPaperUserResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlPaperUser, which has no fixed dimensions.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPaperUser"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' Subject type ties this constant to the paper-size enumeration.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPaperSizeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpapersize.xlpaperuser"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Returns False whenever arguments are supplied.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlPaperUser evaluates to 256. Every other paper value in this file lies between
			' 1 and 41, so this one sits well outside that block.
			Dim resultValue As Result = IntegerType.Result(256)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region
