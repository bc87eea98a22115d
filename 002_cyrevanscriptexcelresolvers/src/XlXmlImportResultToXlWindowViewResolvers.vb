' Exposes Excel enumeration types and their constants to the script engine as element resolvers,
' each exported through MEF under the IElementResolver contract. Every class pairs a resolver with
' one nested action_noparam. The resolver publishes a name, a dotted id, the subject type it hangs
' off and the type it yields; the action does the work. Type resolvers such as
' XlXmlImportResultResolver take the Excel subject and produce an empty Result stamped with the
' enumeration's type id, and constant resolvers take that enumeration type as subject and produce
' a fixed integer. A path thus resolves in steps, for example excel, then excel.xlxmlimportresult,
' then excel.xlxmlimportresult.xlxmlimportsuccess, which yields 0.
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a MEF composition container discover this class as an
''' IElementResolver. Nothing in this file creates or registers any of these resolvers by hand, so a
''' class without the attribute would never be offered to scripts.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlImportSuccessResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the only action this resolver offers. The 128 passed as ResolverActionAttributes
	''' is shared by every constant resolver in this file, while the type resolvers near the end
	''' pass 0, so keep that split when adding a constant.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	''' <summary>
	''' Name keeps the mixed-case spelling of the constant, while Id below is a lowercase dotted
	''' path; a rename has to touch both.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlImportSuccess"
		End Get
	End Property

	''' <summary>
	''' Every constant resolver in this file yields an integer, which is why the result type is
	''' IntegerType and not the enumeration type.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	''' <summary>
	''' The subject is the type produced by XlXmlImportResultResolver, so this constant sits one
	''' step below that type in a path.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlXmlImportResultType.Id
		End Get
	End Property

	''' <summary>
	''' The shared Id is the parent type id excel.xlxmlimportresult followed by the lowercase
	''' constant name. TypeId returns the same string, so lookups through the class and through an
	''' instance agree.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlxmlimportresult.xlxmlimportsuccess"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' All constant resolvers here use the image key constant, whereas each type resolver uses a
	''' key named after its own type.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

	''' <summary>
	''' The nested action does the resolving. Its constructor repeats the outer resolver's subject
	''' and result type ids, so the two pairs must be kept identical.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' Arguments in order: the action name noparam, the attributes given in
			' InitializeMetadata, the subject type id and the result type id.
			MyBase.New("noparam", attributes, ExcelXlXmlImportResultType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		''' <summary>
		''' Accepts only a parameterless access. Any access with arguments falls through to False,
		''' so this action never claims a call it cannot evaluate.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Stores the constant on the accessor, flags it resolved and returns the same Result.
		''' Callers can read either the return value or accessor.result and get one object.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlImportSuccess yields 0.
			accessor.result = cyrevan.script.common.IntegerType.Result(0)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Same shape as the class above, for a second constant of the import-result type.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlImportValidationFailedResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Same 128 attribute value as the other constant resolvers.
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlImportValidationFailed"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Shares its subject with xlXmlImportSuccessResolver, so both constants are siblings
			' under excel.xlxmlimportresult.
			Return ExcelXlXmlImportResultType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Built the same way: parent id plus the lowercase constant name.
			Return "excel.xlxmlimportresult.xlxmlimportvalidationfailed"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' Subject and result ids match SubjectTypeIds and ResultTypeIds of the outer class.
			MyBase.New("noparam", attributes, ExcelXlXmlImportResultType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only a parameterless access is claimed; a call with arguments returns False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlImportValidationFailed yields 2, not 1. Values follow the constants themselves
			' rather than the order of classes, since xlXmlImportElementsTruncated, declared after
			' this one, yields 1.
			accessor.result = cyrevan.script.common.IntegerType.Result(2)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Third constant of the import-result type, with the same metadata pattern.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlImportElementsTruncatedResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlImportElementsTruncated"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Same subject as the two import-result constants above.
			Return ExcelXlXmlImportResultType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Parent id excel.xlxmlimportresult plus the lowercase constant name.
			Return "excel.xlxmlimportresult.xlxmlimportelementstruncated"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlXmlImportResultType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Zero parameters is the only accepted form.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlImportElementsTruncated yields 1. With the two previous classes the
			' import-result constants cover 0, 1 and 2, one value each.
			accessor.result = cyrevan.script.common.IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' The next three classes form a separate group whose subject is ExcelXlXmlLoadOptionType rather
''' than the import-result type.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlLoadImportToListResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlLoadImportToList"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' This subject puts the constant under excel.xlxmlloadoption, which the Id below also
			' reflects.
			Return ExcelXlXmlLoadOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Dotted path: excel.xlxmlloadoption plus the lowercase constant name.
			Return "excel.xlxmlloadoption.xlxmlloadimporttolist"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' The subject id is the load-option type, matching SubjectTypeIds above; changing one
			' without the other would leave the action and its resolver describing different
			' types.
			MyBase.New("noparam", attributes, ExcelXlXmlLoadOptionType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Rejects any access that carries parameters.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlLoadImportToList yields 2. The load-option constants shown here yield 2, 3 and
			' 1, so none of them yields 0.
			accessor.result = cyrevan.script.common.IntegerType.Result(2)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Second load-option constant; only the name, id and yielded value differ from the class above.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlLoadMapXmlResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlLoadMapXml"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Same load-option subject as xlXmlLoadImportToListResolver.
			Return ExcelXlXmlLoadOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Lowercase dotted form of the name under the load-option type.
			Return "excel.xlxmlloadoption.xlxmlloadmapxml"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlXmlLoadOptionType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Parameterless access only.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlLoadMapXml yields 3.
			accessor.result = cyrevan.script.common.IntegerType.Result(3)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Third load-option constant.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlLoadOpenXmlResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlLoadOpenXml"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlXmlLoadOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Id follows the parent-plus-name rule.
			Return "excel.xlxmlloadoption.xlxmlloadopenxml"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' Subject and result ids repeat those of the outer resolver.
			MyBase.New("noparam", attributes, ExcelXlXmlLoadOptionType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlLoadOpenXml yields 1, the same integer as xlXmlImportElementsTruncated. Values
			' are distinct only within one subject type, so code that compares them must also
			' compare the type.
			accessor.result = cyrevan.script.common.IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' The next two classes form the export-result group, with ExcelXlXmlExportResultType as their
''' subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlExportSuccessResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlExportSuccess"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The subject is the type produced by XlXmlExportResultResolver near the end of this
			' file.
			Return ExcelXlXmlExportResultType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Dotted path: excel.xlxmlexportresult plus the lowercase constant name.
			Return "excel.xlxmlexportresult.xlxmlexportsuccess"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' The constructor ids mirror SubjectTypeIds and ResultTypeIds of this class.
			MyBase.New("noparam", attributes, ExcelXlXmlExportResultType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only a parameterless access is handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlExportSuccess yields 0, matching the import group's success value.
			accessor.result = cyrevan.script.common.IntegerType.Result(0)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Second export-result constant.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlXmlExportValidationFailedResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlXmlExportValidationFailed"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Same export-result subject as xlXmlExportSuccessResolver.
			Return ExcelXlXmlExportResultType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Lowercase dotted path under excel.xlxmlexportresult.
			Return "excel.xlxmlexportresult.xlxmlexportvalidationfailed"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlXmlExportResultType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Returns False for any access with parameters.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlXmlExportValidationFailed yields 1, whereas the import group gives its validation
			' failure 2. Equal names across the groups do not mean equal values.
			accessor.result = cyrevan.script.common.IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' The next three classes are constants of the macro-type enumeration, with ExcelXlXLMMacroTypeType
''' as their subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlFunctionResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlFunction"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The subject is the type produced by XlXLMMacroTypeResolver near the end of this
			' file.
			Return ExcelXlXLMMacroTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Dotted path: excel.xlxlmmacrotype plus the lowercase constant name.
			Return "excel.xlxlmmacrotype.xlfunction"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' Subject is the macro type, result is integer, as in the outer class.
			MyBase.New("noparam", attributes, ExcelXlXLMMacroTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Parameterless access only.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlFunction yields 1. The three macro-type constants yield 1, 2 and 3 in class order,
			' so this group has no 0.
			accessor.result = cyrevan.script.common.IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Second macro-type constant.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlCommandResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlCommand"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Same macro-type subject as xlFunctionResolver.
			Return ExcelXlXLMMacroTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Follows the parent-plus-name rule for the Id.
			Return "excel.xlxlmmacrotype.xlcommand"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlXLMMacroTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Any access with arguments is rejected.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlCommand yields 2.
			accessor.result = cyrevan.script.common.IntegerType.Result(2)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Third macro-type constant.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlNotXLMResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlNotXLM"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Same macro-type subject as the two classes above.
			Return ExcelXlXLMMacroTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Lowercase dotted path under excel.xlxlmmacrotype.
			Return "excel.xlxlmmacrotype.xlnotxlm"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlXLMMacroTypeType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only the zero-parameter form is claimed.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlNotXLM yields 3.
			accessor.result = cyrevan.script.common.IntegerType.Result(3)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' The only constant in this file whose subject is ExcelXlWindowViewType.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlPageLayoutViewResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(128))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlPageLayoutView"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Links this constant to the type produced by XlWindowViewResolver directly below.
			Return ExcelXlWindowViewType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' The prefix excel.xlwindowview is exactly the Id of XlWindowViewResolver.
			Return "excel.xlwindowview.xlpagelayoutview"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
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

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlWindowViewType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Parameterless access only.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' xlPageLayoutView yields 3.
			accessor.result = cyrevan.script.common.IntegerType.Result(3)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' From here on the classes are type resolvers. Each turns the Excel subject into one of the
''' enumeration types used as a subject above.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlWindowViewResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Type resolvers pass 0 as the action attributes, unlike the 128 of the constant
		' resolvers.
		_actions.Add(New action_noparam(0))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlWindowView"
		End Get
	End Property

	''' <summary>
	''' The direction is reversed from the constant resolvers: the result is the enumeration type
	''' and the subject below is the Excel type itself.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelXlWindowViewType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' This Id is the prefix of every constant id under the window-view type, such as
			' excel.xlwindowview.xlpagelayoutview.
			Return "excel.xlwindowview"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' The image key is named after the type rather than constant, which tells type entries
			' apart from constant entries.
			Return "xlwindowview"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' The argument order is the same as in the constant actions, but here the subject is
			' ExcelType and the result the window-view type.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlWindowViewType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only a parameterless access is claimed.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' Builds a new Result on each call, so setting TypeId never alters a Result held from
			' an earlier access. The Result carries no value, only the type.
			accessor.result = New cyrevan.script.common.Result
			' The stamped TypeId is the same id that xlPageLayoutViewResolver names as its
			' subject, which links the two steps of a path.
			accessor.result.TypeId = ExcelXlWindowViewType.Id
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Type resolver for the export-result enumeration, built like XlWindowViewResolver.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlXmlExportResultResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Attribute value 0, as for every type resolver in this file.
		_actions.Add(New action_noparam(0))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlXmlExportResult"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Its result type is the subject of xlXmlExportSuccessResolver and
			' xlXmlExportValidationFailedResolver.
			Return ExcelXlXmlExportResultType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Parent prefix of excel.xlxmlexportresult.xlxmlexportsuccess and
			' excel.xlxmlexportresult.xlxmlexportvalidationfailed.
			Return "excel.xlxmlexportresult"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlxmlexportresult"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' The subject is ExcelType and the result is the export-result type, as in the outer
			' resolver.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlXmlExportResultType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Rejects access with parameters.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' A fresh Result per access; it holds no value, only the type id set next.
			accessor.result = New cyrevan.script.common.Result
			' Stamping the export-result type id lets the export constants above take this Result
			' as their subject.
			accessor.result.TypeId = ExcelXlXmlExportResultType.Id
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Type resolver for the import-result enumeration, the parent of the first three constant
''' resolvers in this file.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlXmlImportResultResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Attribute value 0, like the other type resolvers.
		_actions.Add(New action_noparam(0))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlXmlImportResult"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' This result type is the subject of the three import-result constant resolvers.
			Return ExcelXlXmlImportResultType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Prefix of the three import-result constant ids.
			Return "excel.xlxmlimportresult"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlxmlimportresult"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' Subject ExcelType, result the import-result type, matching the outer properties.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlXmlImportResultType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only zero-parameter access is handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' A new, value-less Result is made on each call.
			accessor.result = New cyrevan.script.common.Result
			' Stamping the import-result type id is what the import constants rely on as their
			' subject.
			accessor.result.TypeId = ExcelXlXmlImportResultType.Id
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class

''' <summary>
''' Type resolver for the macro-type enumeration, the parent of xlFunction, xlCommand and xlNotXLM.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlXLMMacroTypeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Attribute value 0, as for the other type resolvers.
		_actions.Add(New action_noparam(0))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlXLMMacroType"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' This result type is the subject of the three macro-type constant resolvers.
			Return ExcelXlXLMMacroTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' Prefix of the macro-type constant ids such as excel.xlxlmmacrotype.xlfunction.
			Return "excel.xlxlmmacrotype"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlxlmmacrotype"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
			' The constructor ids mirror the outer resolver: subject ExcelType, result the macro
			' type.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlXLMMacroTypeType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Parameterless access only.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
			' A fresh Result holding only a type id, built on each call.
			accessor.result = New cyrevan.script.common.Result
			accessor.result.TypeId = ExcelXlXLMMacroTypeType.Id
			' The resolved flag is set after TypeId, so the Result is complete when the accessor
			' is marked resolved.
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class
