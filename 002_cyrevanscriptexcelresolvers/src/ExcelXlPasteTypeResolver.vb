' Exposes a fixed set of paste-type names to scripts through resolver classes, each exported under
' the IElementResolver contract for MEF composition. XlPasteTypeResolver takes the ExcelType
' subject. Called with no arguments, it resolves to an empty Result tagged
' ExcelXlPasteTypeType.Id. Every other resolver here takes that type as its subject and resolves
' to an integer, so a chain such as XlPasteType then xlPasteValues ends in
' IntegerType.Result(-4163). Each resolver registers one nested action_noparam in
' InitializeMetadata, and that action matches in CanHandle and produces the value in Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so importers
''' of that contract find it without any direct reference to the class; without the attribute the
''' resolver is not part of composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlPasteTypeResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' Registers the single action with ResolverActionAttributes.None, unlike the paste constants
	''' below, which use Constant; this resolver yields a typed handle that carries no fixed value.
	''' Without this Add the resolver offers no action at all.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.None)
		_actions.Add(_action_noparam)
	End Sub
	
	''' <summary>
	''' Mixed-case name; lower-cased it gives both the last segment of Id and the ImageKeys value.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlPasteType"
		End Get
	End Property
	
	''' <summary>
	''' The result type is the paste-type type itself, which is exactly the SubjectTypeIds of every
	''' value resolver in this file; changing it breaks that link.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlPasteTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Attaches this resolver to the ExcelType subject, the same id the nested action passes as its
	''' subject to the base constructor; the two must stay equal.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property
	
	''' <summary>
	''' Shared, so other code can read the id without an instance; TypeId below returns the same
	''' string.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpastetype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	''' <summary>
	''' Its own image key, where every value resolver in this file uses "constant".
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xlpastetype"
		End Get
	End Property
	
	''' <summary>
	''' Nested per resolver, so every outer class has its own action_noparam type despite the shared
	''' name; the copies differ only in type ids and in what Execute returns.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Arguments in order: action name "noparam", the attributes chosen in
			' InitializeMetadata, subject type id, result type id, mirroring SubjectTypeIds and
			' ResultTypeIds of the outer class.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPasteTypeType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			' Accepts only a call with zero parameters; a call carrying any argument gets False,
			' so this action never runs for it. The resolver, scope and context arguments are not
			' consulted.
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Builds a bare Result whose only set field is TypeId, which equals the subject id of
			' the value resolvers below; no payload is attached.
			Dim r = New Result
				r.TypeId = ExcelXlPasteTypeType.Id
			accessor.result = r
			' Marks the accessor done only after the result is stored, so the flag and the stored
			' value agree when Execute returns.
			accessor.resolved = True
			' Returns the object just stored on the accessor, so the caller gets the same Result
			' from the return value and from accessor.result.
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPasteValidation: its subject is the paste-type result above, and its output
''' is an integer.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPasteValidationResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		' The Constant attribute, used here and in every later resolver in this file, sets these
		' fixed-value actions apart from the None action of XlPasteTypeResolver.
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPasteValidation"
		End Get
	End Property
	
	''' <summary>
	''' Integer result, matching the IntegerType.Id the nested action passes as its result type.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	''' <summary>
	''' The subject is the paste-type type, so this resolver applies to the value produced by
	''' XlPasteTypeResolver rather than to ExcelType directly.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPasteTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			' Path form: the parent Id "excel.xlpastetype" followed by the lower-cased Name.
			Return "excel.xlpastetype.xlpastevalidation"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' Shared image key "constant", common to every value resolver in this file.
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Same argument order as the parent's action, but subject and result shift one step
			' down the chain: paste type in, integer out.
			MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Produces the integer 6 on every call; nothing in the accessor, scope or context
			' affects the value.
			Dim r = IntegerType.Result(6)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Same shape as xlPasteValidationResolver; only Name, Id and the returned integer differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPasteValuesAndNumberFormatsResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPasteValuesAndNumberFormats"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPasteTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpastetype.xlpastevaluesandnumberformats"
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
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Worked trace: a no-argument call passes CanHandle, then Execute stores
			' IntegerType.Result(12) and flags the accessor resolved.
			Dim r = IntegerType.Result(12)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPasteValues; its constant is negative, while the two above are positive.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPasteValuesResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPasteValues"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPasteTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpastetype.xlpastevalues"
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
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The negative literal -4163 goes straight to IntegerType.Result with no conversion or
			' lookup.
			Dim r = IntegerType.Result(-4163)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPasteFormulasAndNumberFormats, under the same paste-type subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPasteFormulasAndNumberFormatsResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPasteFormulasAndNumberFormats"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPasteTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpastetype.xlpasteformulasandnumberformats"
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
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields 11, one below the 12 returned by xlPasteValuesAndNumberFormats.
			Dim r = IntegerType.Result(11)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPasteFormulas.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPasteFormulasResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPasteFormulas"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPasteTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpastetype.xlpasteformulas"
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
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields -4123 for every zero-parameter call.
			Dim r = IntegerType.Result(-4123)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' The last paste-type value resolver; its structure is the same as the others.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPasteFormatsResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPasteFormats"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPasteTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpastetype.xlpasteformats"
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
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields -4122, one above the -4123 of xlPasteFormulas; both are plain integers, so
			' types cannot tell a swapped pair apart.
			Dim r = IntegerType.Result(-4122)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class
