' Exposes named integer constants and two enum-type entry points to the script engine as
' MEF-exported IElementResolver classes that all follow one shape. Each resolver registers exactly
' one nested action_noparam in InitializeMetadata, and that action accepts an element access only
' when it carries no parameters. Constant resolvers declare an enum type id as their subject and
' IntegerType.Id as their result, and their Execute stores a fixed IntegerType.Result on the
' ElementAccessor. The two type resolvers take ExcelType.Id as subject and produce a value-less
' Result tagged with the enum type id that the matching constants declare as their subject.
Imports cyrevan.script.common
''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that imports that contract picks it up without explicit registration;
''' every resolver in this file carries the same attribute and would be invisible to such a
''' container without it.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlDMYFormatResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Adds the resolver's only action to the inherited _actions list, flagged Constant; all
	''' constant resolvers here pass Constant, while the two type resolvers pass
	''' ResolverActionAttributes.None instead.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	''' <summary>
	''' Name keeps the mixed-case spelling xlDMYFormat, whereas Id below is lowercased and prefixed
	''' with excel.xlcolumndatatype, so the two strings are not interchangeable when something
	''' matches on one of them.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDMYFormat"
		End Get
	End Property

	''' <summary>
	''' Every constant resolver here reports IntegerType.Id as its result, so what Execute produces
	''' is typed as a plain integer, not as the enum the constant belongs to.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' The declared subject is the column data type enum, not ExcelType; all ten column data type
	''' resolvers in this file share this subject id.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	''' <summary>
	''' Shared so other code can read the id without an instance; TypeId returns this same string,
	''' which keeps the static and instance views of the id identical.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlcolumndatatype.xldmyformat"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' All constant resolvers in this file return the same image key, constant; only the two type
	''' resolvers return a key of their own.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

	''' <summary>
	''' The nested action does the actual work: its base constructor receives the action name
	''' noparam, the attributes chosen in InitializeMetadata, then the subject type id and the
	''' result type id, in that order.
	''' </summary>
	Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These two ids repeat SubjectTypeIds and ResultTypeIds of the enclosing class;
			' changing one side alone would leave the resolver and its action advertising
			' different types.
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a parameterless access is accepted; an access that supplies any argument makes
			' CanHandle return False, so no action of this resolver matches it.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Worked value: xlDMYFormat resolves to the integer 4 wrapped by IntegerType.Result;
			' across the ten column data type resolvers the values are 1 through 10 with none
			' repeated.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(4)
			' The result is stored on the accessor before resolved is set, and the return value is
			' read back from accessor.result, so the caller and the accessor end up holding the
			' same Result object.
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Built exactly like xlDMYFormatResolver; only Name, Id and the integer returned by Execute
''' differ.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlDYMFormatResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' One action only, so every successful resolution of xlDYMFormat goes through the
	''' parameterless path in action_noparam.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlDYMFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' The id follows the pattern enum type id, a dot, then the lowercased Name:
			' excel.xlcolumndatatype plus xldymformat; another resolver reusing this string would
			' share the same TypeId.
			Return "excel.xlcolumndatatype.xldymformat"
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
			' The subject passed here must stay equal to SubjectTypeIds above, just as in every
			' other action of this group.
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 7; DYM and DMY differ only in letter order yet map to 7 and 4, so a value
			' cannot be derived from the name and must be set per resolver.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(7)
			accessor.result = res
			' Marks the access as handled only after a result is in place.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Column data type constant xlEMDFormat, same structure as its siblings in this group.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlEMDFormatResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' The name string is used verbatim, including its case; the lowercased form appears
			' only in Id.
			Return "xlEMDFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase id under the excel.xlcolumndatatype prefix, like the other nine column
			' data type ids.
			Return "excel.xlcolumndatatype.xlemdformat"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 10, the largest column data type value in this file; IntegerType.Result
			' receives it unchanged.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(10)
			accessor.result = res
			' Setting resolved marks the access as handled; the object returned is the one the
			' accessor now holds.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Column data type constant xlGeneralFormat; its action is flagged Constant like the other
''' constants.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlGeneralFormatResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlGeneralFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id shares the excel.xlcolumndatatype prefix; only the last segment, xlgeneralformat,
			' tells it apart from its siblings.
			Return "excel.xlcolumndatatype.xlgeneralformat"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 1, the same integer as xlCommandUnderlinesOn and xlCommentAndIndicator; the
			' three differ only by subject type and Id, so equal values do not make them the same
			' constant.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(1)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Column data type constant xlMDYFormat, another of the ten resolvers sharing one subject id.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlMDYFormatResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlMDYFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Result type is the plain integer type, as for every constant here.
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lowercased form of Name under the column data type prefix.
			Return "excel.xlcolumndatatype.xlmdyformat"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 3; together with DMY (4), DYM (7), MYD (6), YDM (8) and YMD (5) the six
			' date-order constants take distinct values.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(3)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Column data type constant xlMYDFormat.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlMYDFormatResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlMYDFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id segment xlmydformat is the lowercased Name; keep both in step if the name
			' changes.
			Return "excel.xlcolumndatatype.xlmydformat"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 6 as a plain IntegerType result.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(6)
			accessor.result = res
			accessor.resolved = True
			' Same object stored on accessor.result is handed back to the caller.
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Unlike the other column data type names this one has no Format suffix, but the resolver is built
''' the same way and returns 9.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlSkipColumnResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlSkipColumn"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id keeps the same excel.xlcolumndatatype prefix despite the different name shape.
			Return "excel.xlcolumndatatype.xlskipcolumn"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Parameterless access only, as in every action in this file.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 9.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(9)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Column data type constant xlTextFormat.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlTextFormatResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlTextFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase id ending in xltextformat.
			Return "excel.xlcolumndatatype.xltextformat"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 2.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(2)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Column data type constant xlYDMFormat.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlYDMFormatResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlYDMFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase id ending in xlydmformat.
			Return "excel.xlcolumndatatype.xlydmformat"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 8.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(8)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Column data type constant xlYMDFormat, the last of the ten in this group.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlYMDFormatResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlYMDFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlColumnDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Lowercase id ending in xlymdformat.
			Return "excel.xlcolumndatatype.xlymdformat"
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
			MyBase.New("noparam", attributes, ExcelXlColumnDataTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 5, completing the set 1 through 10 for the column data type group.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(5)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' First of three constants whose subject is the command underlines enum rather than column data
''' type; two of the three values are negative.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlCommandUnderlinesAutomaticResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCommandUnderlinesAutomatic"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Subject switches to ExcelXlCommandUnderlinesType.Id, which is the result type of
			' XlCommandUnderlinesResolver further down.
			Return ExcelXlCommandUnderlinesType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id begins with excel.xlcommandunderlines, the same string
			' XlCommandUnderlinesResolver returns as its own Id.
			Return "excel.xlcommandunderlines.xlcommandunderlinesautomatic"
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
			' The action's subject id here is the command underlines type, matching SubjectTypeIds
			' of this class rather than the column data type id used above.
			MyBase.New("noparam", attributes, ExcelXlCommandUnderlinesType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Negative integers such as -4105 are passed to IntegerType.Result as they are;
			' nothing here clamps or remaps them.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(-4105)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Command underlines constant xlCommandUnderlinesOff.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlCommandUnderlinesOffResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCommandUnderlinesOff"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCommandUnderlinesType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id under the excel.xlcommandunderlines prefix.
			Return "excel.xlcommandunderlines.xlcommandunderlinesoff"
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
			' Subject and result ids repeat this class's SubjectTypeIds and ResultTypeIds.
			MyBase.New("noparam", attributes, ExcelXlCommandUnderlinesType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns -4146, the other negative value in the command underlines group.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(-4146)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Command underlines constant xlCommandUnderlinesOn.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlCommandUnderlinesOnResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCommandUnderlinesOn"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlCommandUnderlinesType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id under the excel.xlcommandunderlines prefix.
			Return "excel.xlcommandunderlines.xlcommandunderlineson"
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
			MyBase.New("noparam", attributes, ExcelXlCommandUnderlinesType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 1, the only positive value of the three command underlines constants.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(1)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Type-level resolver: subject ExcelType, result the command underlines enum type, which is the
''' subject the three xlCommandUnderlines constants declare, so its Result is what those constants
''' take as their subject.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlCommandUnderlinesResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Passes None rather than Constant; this flag is the only difference in action attributes
		' between the type resolvers and the constants.
		Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name starts with uppercase Xl, unlike the constant names beginning with lowercase
			' xl.
			Return "XlCommandUnderlines"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result type is the enum type itself, not IntegerType, because this resolver
			' yields a typed handle rather than a number.
			Return ExcelXlCommandUnderlinesType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Subject is ExcelType, so this resolver sits one level above the command underlines
			' constants.
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' This id has no member segment and is the prefix of all three command underlines
			' constant ids.
			Return "excel.xlcommandunderlines"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' Uses its own image key instead of the shared constant key.
			Return "xlcommandunderlines"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Order is subject then result, as for the constants: ExcelType goes in, the command
			' underlines type comes out.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCommandUnderlinesType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' A bare Result with only TypeId set carries no value; its type id equals the
			' SubjectTypeIds of the command underlines constants.
			Dim res As New Result
			res.TypeId = ExcelXlCommandUnderlinesType.Id
			accessor.result = res
			' Marked resolved even though no value is attached; the type id alone is the outcome.
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Constant xlCommentAndIndicator, the only resolver here whose subject is the comment display mode
''' enum.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlCommentAndIndicatorResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCommentAndIndicator"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Subject is ExcelXlCommentDisplayModeType.Id, which XlCommentDisplayModeResolver
			' returns as its result type.
			Return ExcelXlCommentDisplayModeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Id begins with excel.xlcommentdisplaymode, the Id of XlCommentDisplayModeResolver.
			Return "excel.xlcommentdisplaymode.xlcommentandindicator"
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
			' Subject and result ids match this class's SubjectTypeIds and ResultTypeIds.
			MyBase.New("noparam", attributes, ExcelXlCommentDisplayModeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns 1 as an IntegerType result.
			Dim res As Result = cyrevan.script.common.IntegerType.Result(1)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary>
''' Second type-level resolver, built like XlCommandUnderlinesResolver: subject ExcelType, result
''' the comment display mode enum type that xlCommentAndIndicator declares as its subject.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlCommentDisplayModeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' None rather than Constant, as for the other type resolver.
		Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlCommentDisplayMode"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Result type is the enum type, so the produced Result is a typed handle, not an
			' integer.
			Return ExcelXlCommentDisplayModeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' Member-less id that prefixes the xlCommentAndIndicator id.
			Return "excel.xlcommentdisplaymode"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' Own image key, not the shared constant key.
			Return "xlcommentdisplaymode"
		End Get
	End Property

	Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' ExcelType in, comment display mode type out, the reverse pairing of the constant
			' actions.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCommentDisplayModeType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces an empty Result whose only content is the enum type id; that id equals the
			' subject of xlCommentAndIndicatorResolver.
			Dim res As New Result
			res.TypeId = ExcelXlCommentDisplayModeType.Id
			accessor.result = res
			accessor.resolved = True
			' Returns the same Result instance now stored on the accessor.
			Return accessor.result
		End Function
	End Class
End Class
