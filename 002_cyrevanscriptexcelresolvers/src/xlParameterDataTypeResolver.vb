Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#Region "XlParameterDataType"

''' <summary>
''' XlParameterDataType Property as XlParameterDataType
''' Constants specifying data types of parameters. Use with the SQLDescribeParam and SQLBindParameter functions.
'''
''' ss
'''
''' <example">This example lists the names and precision of the constants in the
''' XlParameterDataType enumeration.
''' <code>
'''	Function FindParameterDataTypes()
'''		Dim wb As Workbook
'''		Dim sheet As Worksheet
'''		Dim row As Integer
'''		Set wb = Workbooks.Add
'''		Set sheet = wb.Worksheets(1)
'''		With sheet
'''			.Cells(1, 1) = "Parameter Data Type"
'''			.Cells(1, 1).Font.Bold = True
'''			.Cells(1, 2) = "Value"
'''			.Cells(1, 2).Font.Bold = True
'''			.Cells(1, 3) = "Maximum Precision"
'''			.Cells(1, 3).Font.Bold = True
'''			row = 2
'''			With .Cells(row, 1)
'''				.Value = xlParamTypeBigInt
'''				.AddComment "xlParamTypeBigInt"
'''				.Comment.Shape.TextEffect.Characters.Text = "Value = " _
'''						& .Value & Chr(10) _
'''						& "Maximum Precision = " _
'''						& .Offset(0, 2).Cells.Value
'''			End With
'''		End With
'''		End Function
''' </code>
''' </example>
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlParameterDataTypeResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Enumeration resolver for the SQL parameter data types. It plays the same role as
	''' XlPaperSize: one no-argument action that yields a type marker for its constants.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(0)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlParameterDataType"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' This id must equal the SubjectTypeIds of each xlParamType resolver, or those
			' constants cannot be reached through this enumeration.
			Return ExcelXlParameterDataTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Like the paper enumeration, it hangs directly off the spreadsheet type.
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlparameterdatatype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xlparameterdatatype"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' This action starts from the spreadsheet type and yields the parameter-data-type
			' enumeration type.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlParameterDataTypeType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' A reference with arguments is left unhandled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim resultValue As Result
			' The Result has a type id but no value. It only routes the following member
			' access to the xlParamType constants.
			resultValue = New Result()
			resultValue.TypeId = ExcelXlParameterDataTypeType.Id
			accessor.result = resultValue
			' The result is assigned before resolved is set, so a resolved accessor always has
			' its result.
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class

#End Region

#Region "xlParamTypeBigInt"
' =======================================================================================================================================
' xlParamTypeBigInt (Constant)    	SQL_BIGINT (large integer, – 2^63 (–9223372036854775808) to 2^63 – 1 (9223372036854775807))
' =======================================================================================================================================
''' <summary>
''' xlParamTypeBigint Property as XlConstant
''' xlParamTypeBigint (Constant)	 SQL_BIGINT (large integer, – 2^63 (–9223372036854775808) to 2^63 – 1 (9223372036854775807))
'''
''' ss
'''
''' <example">This example determines which values in the worksheet named "Ranges" are of the xlParamTypeBigint data type.
''' <code>
'''   If Worksheets("Ranges").Range("A1") = xlParamTypeBigint _
'''      Then MsgBox "xlParamTypeBigint"
''' </code>
''' </example>
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeBigIntResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for xlParamTypeBigInt. Like the later paper constants, it passes 128 as its
	''' action attributes.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlParamTypeBigInt"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Ties this constant to XlParameterDataType rather than to the paper enumeration.
			Return ExcelXlParameterDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlparameterdatatype.xlparamtypebigint"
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
			MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the zero-argument form resolves.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlParamTypeBigInt evaluates to -5. This is a type code, not the range in the
			' comment above, and the minus sign must be kept.
			Dim resultValue As Result = IntegerType.Result(-5)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlParamTypeBinary"
' =======================================================================================================================================
' xlParamTypeBinary (Constant)    	SQL_BINARY (binary data, 1 to 8000 bytes)
' =======================================================================================================================================
''' <summary>
''' xlParamTypeBinary Property as XlConstant
''' xlParamTypeBinary (Constant)	SQL_BINARY (binary data, 1 to 8000 bytes)
'''
''' ss
'''
''' <example">This example determines which values in the worksheet named "Ranges" are of the xlParamTypeBinary data type.
''' <code>
'''   If Worksheets("Ranges").Range("A1") = xlParamTypeBinary Then MsgBox "xlParamTypeBinary"
''' </code>
''' </example>
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeBinaryResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlParamTypeBinary constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlParamTypeBinary"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Subject type ties this constant to the parameter-data-type enumeration.
			Return ExcelXlParameterDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlparameterdatatype.xlparamtypebinary"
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
			MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlParamTypeBinary evaluates to -2. It is a code, unrelated to the 8000-byte
			' length limit stated above.
			Dim resultValue As Result = IntegerType.Result(-2)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlParamTypeBit"
' =======================================================================================================================================
' xlParamTypeBit (Constant)    	SQL_BIT (bit data, 1 to 4000 bytes)
' =======================================================================================================================================
''' <summary>
''' xlParamTypeBit Property as XlConstant
''' xlParamTypeBit (Constant)	SQL_BIT (bit data, 1 to 4000 bytes)
'''
''' ss
'''
''' <example">This example determines which values in the worksheet named "Ranges" are of the xlParamTypeBit data type.
''' <code>
'''   If Worksheets("Ranges").Range("A1") = xlParamTypeBit _
'''      Then MsgBox "xlParamTypeBit"
''' </code>
''' </example>
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeBitResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlParamTypeBit constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlParamTypeBit"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Hangs under XlParameterDataType like its siblings.
			Return ExcelXlParameterDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlparameterdatatype.xlparamtypebit"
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
			MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlParamTypeBit evaluates to -7. Three of the four parameter codes here are
			' negative.
			Dim resultValue As Result = IntegerType.Result(-7)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region

#Region "xlParamTypeChar"
' =======================================================================================================================================
' xlParamTypeChar (Constant)    	SQL_CHAR (character data of fixed string length, 1 to 255 bytes)
' =======================================================================================================================================
''' <summary>
''' xlParamTypeChar Property as XlConstant
''' xlParamTypeChar (Constant)	 SQL_CHAR (character data of fixed string length, 1 to 255 bytes)
'''
''' ss
'''
''' <example">This example determines which values in the worksheet named "Ranges" are of the xlParamTypeChar data type.
''' <code>
'''   If Worksheets("Ranges").Range("A1") = xlParamTypeChar _
'''      Then MsgBox "xlParamTypeChar"
''' </code>
''' </example>
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeCharResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Resolver for the xlParamTypeChar constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim actionA As New action_noparam(128)
		_actions.Add(actionA)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlParamTypeChar"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Subject type ties this constant to the parameter-data-type enumeration.
			Return ExcelXlParameterDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlparameterdatatype.xlparamtypechar"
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
			MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' xlParamTypeChar evaluates to 1, the same integer as xlPaperLetter. Only the
			' enumeration it was reached through tells the two apart.
			Dim resultValue As Result = IntegerType.Result(1)
			accessor.result = resultValue
			accessor.resolved = True
			Return (accessor.result)
		End Function
	End Class
End Class
#End Region
