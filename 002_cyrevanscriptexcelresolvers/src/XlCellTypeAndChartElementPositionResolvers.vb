' Declares resolvers that give fixed meanings to names in scripts, each exported through
' System.ComponentModel.Composition as an IElementResolver. Most of them map one name, such as
' xlCellTypeBlanks, to one integer. XlCellTypeResolver and XlChartElementPositionResolver instead
' yield a result that carries only a group type id. Every resolver has the same shape:
' InitializeMetadata adds a single nested action_noparam to the inherited _actions list, and
' read-only properties report its name, subject and result type ids, identifier and image key. The
' action accepts an accessor only when the accessor has no parameters; it then stores the result
' on the accessor, marks it resolved and returns the result. The subject type id of each cell-type
' and chart-element-position constant equals the TypeId its group resolver sets on its result,
' which ties each constant to its group.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' Resolves the name xlOverwriteCells to the integer 0. The Export attribute lets a
''' System.ComponentModel.Composition container discover this class as an IElementResolver, with no
''' hand-written registration.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlOverwriteCellsResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' Builds the single action this resolver offers. The value 128 is cast into
		' ResolverActionAttributes; every integer constant in this file passes 128, while the two
		' group resolvers pass 0.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		' _actions belongs to AbstractExcelResolver; this is the only entry this class adds to it.
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               Return "xlOverwriteCells"
           End Get
       End Property

       ''' <summary>
       ''' Must agree with the result id given to the action's base constructor below; both name
       ''' IntegerType.
       ''' </summary>
       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       ''' <summary>
       ''' The subject is the insertion-mode type, not the cell-type type used by the constants that
       ''' follow, so this constant sits in a different group from them.
       ''' </summary>
       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelXlCellInsertionModeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' The Id is the group prefix, a dot, then the Name in lowercase:
               ' excel.xlcellinsertionmode plus xloverwritecells.
               Return "excel.xlcellinsertionmode.xloverwritecells"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
           Get
               ' TypeId returns the shared Id, so code holding an instance and code holding only
               ' the class read the same string.
               Return Id
           End Get
       End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' Every integer resolver here reports the shared key constant, while the group
			' resolvers report their own lowercase names.
			Return "constant"
		End Get
	End Property

	''' <summary>
	''' Each resolver nests its own action_noparam, so the repeated class name never clashes; this
	''' one is reached as xlOverwriteCellsResolver.action_noparam.
	''' </summary>
	Public Class action_noparam
       	Inherits ElementResolverAction

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The last two ids are the same ones the outer class reports as SubjectTypeIds and
		' ResultTypeIds; change them together or the action and its resolver will disagree.
		MyBase.new("noparam", attributes, ExcelXlCellInsertionModeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' An accessor carrying even one parameter makes this return False, so the action is
		' offered only for the bare name.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Zero is the real value of this constant, not an unset marker; the result is IntegerType
		' wrapping 0.
		accessor.result = IntegerType.Result(0)
		' result and Result are the same member, because Visual Basic names are case-insensitive.
		' The value is stored before the flag, so this method never marks the accessor resolved
		' without a value in place.
		accessor.resolved = True
		' Hands back the object just stored, so a caller can read it either from the return value
		' or from the accessor.
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeAllFormatConditions, a member of the cell-type group, to -4172.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeAllFormatConditionsResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' Uses the same flag value 128 as the other constants; only the group resolvers use 0.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' This is the exact, mixed-case name the resolver reports; the Id further down is
               ' the same text in lowercase under the group prefix.
               Return "xlCellTypeAllFormatConditions"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' ExcelXlCellTypeType.Id is also the TypeId that XlCellTypeResolver sets on its
               ' result, which links this constant to that group.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' Worked example: excel.xlcelltype, a dot, then xlCellTypeAllFormatConditions in
               ' lowercase gives this string.
               Return "excel.xlcelltype.xlcelltypeallformatconditions"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The subject ExcelXlCellTypeType.Id and the result IntegerType.Id mirror the outer
		' class's SubjectTypeIds and ResultTypeIds.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Declines any accessor that has parameters.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' The value is fixed in code; nothing from resolver, scope or context is read, so every
		' call yields -4172.
		accessor.result = IntegerType.Result(-4172)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeAllValidation to -4174. Its neighbours in this file are xlCellTypeSameValidation
''' at -4175 and the two format-condition constants at -4172 and -4173.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeAllValidationResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action with flags 128, the pattern shared by every integer constant here.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' Name keeps its mixed case; only Id is lowercased.
               Return "xlCellTypeAllValidation"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Belongs to the cell-type group through ExcelXlCellTypeType.Id, the same subject
               ' as xlCellTypeBlanks and the others.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' Built as excel.xlcelltype plus a dot plus xlcelltypeallvalidation.
               Return "excel.xlcelltype.xlcelltypeallvalidation"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The ids passed here must stay in step with the subject and result properties above.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Returns True only for a parameterless access.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' scope and context are ignored, so the value does not depend on where the name appears.
		accessor.result = IntegerType.Result(-4174)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeBlanks to the positive integer 4, under the cell-type group.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeBlanksResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' As with the other constants, a single action carrying flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The name under which this resolver answers.
               Return "xlCellTypeBlanks"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Shares its subject type id with every other xlCellType constant here.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' Worked example: excel.xlcelltype plus xlcelltypeblanks, joined by a dot.
               Return "excel.xlcelltype.xlcelltypeblanks"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The subject is the cell-type group type; the result is IntegerType.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Any parameters make this return False.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Stores 4 wrapped by IntegerType.Result; the value is fixed and reads no input.
		accessor.result = IntegerType.Result(4)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeComments to -4144.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeCommentsResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' Single action, flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The mixed-case name that Id lowercases.
               Return "xlCellTypeComments"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Cell-type group subject, matching XlCellTypeResolver's result TypeId.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlcelltype followed by a dot and xlcelltypecomments.
               Return "excel.xlcelltype.xlcelltypecomments"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' Passes the same subject and result ids as the outer class's properties.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Rejects parameterised access.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Fixed value -4144, independent of resolver, scope and context.
		accessor.result = IntegerType.Result(-4144)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeConstants to 2.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeConstantsResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action with flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The name that Id below repeats in lowercase.
               Return "xlCellTypeConstants"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Cell-type group subject.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlcelltype plus xlcelltypeconstants.
               Return "excel.xlcelltype.xlcelltypeconstants"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' Returns constant, as every integer resolver here does; the value is not derived from
			' this resolver's name.
			Return "constant"
		End Get
	End Property

	Public Class action_noparam
       	Inherits ElementResolverAction

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The subject and result ids must match SubjectTypeIds and ResultTypeIds.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' True only when the accessor has no parameters.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Stores the fixed integer 2.
		accessor.result = IntegerType.Result(2)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeFormulas to -4123.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeFormulasResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action, flags 128, like its siblings.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The mixed-case name this resolver answers to.
               Return "xlCellTypeFormulas"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Subject is the cell-type group type.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlcelltype plus a dot plus xlcelltypeformulas.
               Return "excel.xlcelltype.xlcelltypeformulas"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' Keeps the subject and result ids aligned with the outer class.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Parameterless access only.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Fixed value -4123; no input is read.
		accessor.result = IntegerType.Result(-4123)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeLastCell to 11.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeLastCellResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action with flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The name this resolver reports.
               Return "xlCellTypeLastCell"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Cell-type group subject, shared with the other xlCellType constants.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlcelltype plus xlcelltypelastcell.
               Return "excel.xlcelltype.xlcelltypelastcell"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' Subject and result ids mirror the outer class.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Declines when any parameter is present.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Stores the fixed integer 11.
		accessor.result = IntegerType.Result(11)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Resolves the group name XlCellType on the root ExcelType subject. It returns no number; instead
''' it yields a result whose TypeId is ExcelXlCellTypeType.Id, the subject type id of every
''' xlCellType constant in this file.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class XlCellTypeResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' The flags are 0 here, unlike the 128 passed by each integer constant, which marks group
		' resolvers apart from constants.
		Dim a As New action_noparam(CType(0, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The group name, capitalised with a leading X, unlike the constants' lowercase xl
               ' prefix.
               Return "XlCellType"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               ' The result is the group type, not IntegerType, and it matches the subject type of
               ' the cell-type constants.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' The root ExcelType is the subject, so this resolver applies one level above the
               ' constants.
               Return ExcelType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' This is also the prefix of each cell-type constant's Id, for example
               ' excel.xlcelltype.xlcelltypevisible.
               Return "excel.xlcelltype"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' A key of its own rather than constant, so this group reports a key distinct from its
			' members.
			Return "xlcelltype"
		End Get
	End Property

	Public Class action_noparam
       	Inherits ElementResolverAction

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' Here the group type is the result, whereas the constants' actions use it as their
		' subject.
		MyBase.new("noparam", attributes, ExcelType.Id, ExcelXlCellTypeType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Like the constants, this handles only a parameterless access.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' A new Result is made on every call, so results are not shared between accessors.
		Dim r As New cyrevan.script.common.Result()
		' Only TypeId is set and no value is stored, so the result carries a type and nothing
		' else.
		r.TypeId = ExcelXlCellTypeType.Id
		' Stored before resolved is set, in the same order as the integer actions.
		accessor.result = r
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeSameFormatConditions to -4173, one above xlCellTypeAllFormatConditions at -4172.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeSameFormatConditionsResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action with flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The mixed-case name; Id holds the lowercase form.
               Return "xlCellTypeSameFormatConditions"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Cell-type group subject.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlcelltype plus xlcelltypesameformatconditions.
               Return "excel.xlcelltype.xlcelltypesameformatconditions"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The subject and result ids must match the outer properties.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Parameterless access only.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Stores the fixed value -4173.
		accessor.result = IntegerType.Result(-4173)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeSameValidation to -4175, one below xlCellTypeAllValidation at -4174.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeSameValidationResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action, flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The name this resolver answers to.
               Return "xlCellTypeSameValidation"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Cell-type group subject.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlcelltype plus xlcelltypesamevalidation.
               Return "excel.xlcelltype.xlcelltypesamevalidation"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' Keeps its ids in step with SubjectTypeIds and ResultTypeIds.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Rejects any accessor with parameters.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Fixed value -4175, independent of every argument.
		accessor.result = IntegerType.Result(-4175)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlCellTypeVisible to 12, the last cell-type constant in this file.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlCellTypeVisibleResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action with flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The mixed-case name.
               Return "xlCellTypeVisible"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Cell-type group subject, matching XlCellTypeResolver's result TypeId.
               Return ExcelXlCellTypeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlcelltype plus xlcelltypevisible.
               Return "excel.xlcelltype.xlcelltypevisible"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The subject and result ids mirror the outer class.
		MyBase.new("noparam", attributes, ExcelXlCellTypeType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Parameterless only.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Stores the fixed integer 12.
		accessor.result = IntegerType.Result(12)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlChartElementPositionAutomatic to -4105, under the chart-element-position group rather
''' than the cell-type group.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlChartElementPositionAutomaticResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action with flags 128, the same as the cell-type constants.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The name this resolver answers to.
               Return "xlChartElementPositionAutomatic"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' ExcelXlChartElementPositionType.Id is the TypeId that
               ' XlChartElementPositionResolver sets on its result.
               Return ExcelXlChartElementPositionType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlchartelementposition, a dot, then xlchartelementpositionautomatic.
               Return "excel.xlchartelementposition.xlchartelementpositionautomatic"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' Uses the chart-position subject id and IntegerType, matching the outer properties.
		MyBase.new("noparam", attributes, ExcelXlChartElementPositionType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Declines any parameterised access.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Fixed value -4105; no input is consulted.
		accessor.result = IntegerType.Result(-4105)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlChartElementPositionCustom to -4114, the other member of the chart-element-position group
''' here.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlChartElementPositionCustomResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action, flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The mixed-case name this resolver reports.
               Return "xlChartElementPositionCustom"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' Same group subject as xlChartElementPositionAutomatic.
               Return ExcelXlChartElementPositionType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlchartelementposition plus xlchartelementpositioncustom.
               Return "excel.xlchartelementposition.xlchartelementpositioncustom"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' Its ids must stay aligned with SubjectTypeIds and ResultTypeIds.
		MyBase.new("noparam", attributes, ExcelXlChartElementPositionType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Parameterless access only.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Stores the fixed value -4114.
		accessor.result = IntegerType.Result(-4114)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Resolves the group name XlChartElementPosition on ExcelType. It yields a value-less result whose
''' TypeId is the subject type id of the two chart-position constants, mirroring XlCellTypeResolver.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class XlChartElementPositionResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' Flags 0, as for the other group resolver.
		Dim a As New action_noparam(CType(0, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The group name with a capital X.
               Return "XlChartElementPosition"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               ' The result is the chart-position group type, not IntegerType.
               Return ExcelXlChartElementPositionType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' The root ExcelType subject places this group one level above its constants.
               Return ExcelType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' Serves as the prefix of both chart-position constant ids.
               Return "excel.xlchartelementposition"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' A group-specific key, not the shared constant key.
			Return "xlchartelementposition"
		End Get
	End Property

	Public Class action_noparam
       	Inherits ElementResolverAction

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' ExcelType.Id is the subject and the group type is the result, the reverse of how the
		' chart-position constants use the group type.
		MyBase.new("noparam", attributes, ExcelType.Id, ExcelXlChartElementPositionType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Only a parameterless access is handled.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' A fresh Result is made on every call.
		Dim r As New cyrevan.script.common.Result()
		' Only the type is recorded; no value is attached.
		r.TypeId = ExcelXlChartElementPositionType.Id
		' Stored before the resolved flag is raised.
		accessor.result = r
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class

''' <summary>
''' Maps xlAnyGallery to 23, under the chart-gallery type.
''' </summary>
<Export(GetType(IElementResolver))>
   	Public Class xlAnyGalleryResolver
       	Inherits AbstractExcelResolver
	' Methods

	Protected Overrides Sub InitializeMetadata()
		' One action with flags 128.
		Dim a As New action_noparam(CType(128, ResolverActionAttributes))
		_actions.Add(a)
	End Sub

       ' Properties
       Overrides ReadOnly Property Name() As String
           Get
               ' The name this resolver answers to.
               Return "xlAnyGallery"
           End Get
       End Property

       Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.IntegerType.Id
           End Get
       End Property

       Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               ' The subject is ExcelXlChartGalleryType.Id; no resolver in this file sets that
               ' TypeId on a result.
               Return ExcelXlChartGalleryType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' excel.xlchartgallery plus a dot plus xlanygallery.
               Return "excel.xlchartgallery.xlanygallery"
           End Get
       End Property

       Overrides ReadOnly Property TypeId() As String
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

	' Methods
	Sub New(ByVal attributes As ResolverActionAttributes)
		' The gallery subject id and IntegerType, matching the outer properties.
		MyBase.new("noparam", attributes, ExcelXlChartGalleryType.Id, cyrevan.script.common.IntegerType.Id)
	End Sub

	Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
		' Rejects access with parameters.
		Return accessor.Has0Params
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
		' Fixed value 23, read from no input.
		accessor.result = IntegerType.Result(23)
		accessor.resolved = True
		Return accessor.Result
	End Function

End Class

End Class
