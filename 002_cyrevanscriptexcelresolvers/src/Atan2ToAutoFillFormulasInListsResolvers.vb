' Exposes a set of Excel members to the script engine as element resolvers, one class per member,
' each found through MEF because it is exported as IElementResolver. Each resolver describes
' itself through Name, subject and result type ids, a shared Id and an image key. Its
' InitializeMetadata registers one nested action, with any declared parameters, in the inherited
' _actions list. At run time the action's CanHandle decides from the accessor whether it applies.
' Execute then takes the object produced by the preceding element in accessor.prev, calls the
' Excel member on it by late binding, wraps the value in the declared result type and marks the
' accessor resolved. Attach reads no preceding object, and the three settable properties leave the
' subject as the result after an assignment.
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Composition

Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary> Returns the inverse tangent of the arguments  </summary>
<Export(GetType(common.IElementResolver))>
Public Class Atan2Resolver
	Inherits AbstractExcelResolver
	''' <summary>
	''' Parameterless, so MEF composition can instantiate the export; it sets no state, and the
	''' action list is built in InitializeMetadata instead.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' Registers the only action this resolver offers; parameters are added in call order, so Arg1
	''' is later read from accessor.param1 and Arg2 from accessor.param2 in Execute.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' Atan2_1
		' Atan2(ByVal Arg1 As Double, _
		'       ByVal Arg2 As Double) As Double
		Dim action As New action_worksheetfunction_atan2(0)
		action.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
		action.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Atan2"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The subject type must match both the type id tested in CanHandle and the one passed
			' to the action's base constructor; changing one without the others advertises the
			' resolver for a subject its action rejects.
			Return ExcelWorksheetFunctionType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return DoubleType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' TypeId returns this shared Id, so the class-level id and the instance id cannot
			' drift apart.
			Return "excel.atan2"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' Same text as the part of Id after the "excel." prefix.
			Return "atan2"
		End Get
	End Property
	Public Class action_worksheetfunction_atan2
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the category text, the attributes value, and the same subject and result type
			' ids that the resolver declares in SubjectTypeIds and ResultTypeIds.
			MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Selection depends only on the type of the previous element's result, not on the
			' number of parameters given; any other preceding type makes this action decline.
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			' Each raw accessor parameter goes through ParseAccessorParam before it is handed to
			' the Excel call.
			Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
			' subject is typed Object, so Atan2 is bound at run time against the
			' worksheet-function object; for example arguments 1 and 1 give about 0.785398, a
			' quarter of pi. No Try surrounds this, so an exception from the call leaves Execute
			' before result or resolved are set.
			Dim result As Object = subject.Atan2(Arg1, Arg2)
			' Wrapping the raw return as a double result lets following elements match on
			' DoubleType.Id.
			accessor.result = DoubleType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary> Returns the inverse hyperbolic tangent of a number.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AtanhResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	''' <summary>
	''' Registers one action with a single double parameter, read back in Execute from
	''' accessor.param1.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' Atanh_1
		' Atanh(ByVal Arg1 As Double) As Double
		Dim action As New action_worksheetfunction_atanh(0)
		action.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Atanh"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorksheetFunctionType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return DoubleType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.atanh"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "atanh"
		End Get
	End Property
	Public Class action_worksheetfunction_atanh
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Same gate as Atan2: only a result of the worksheet-function type from the previous
			' element is accepted.
			If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' Late-bound call; for instance 0.5 yields about 0.549306. An error raised by the call
			' propagates out of Execute uncaught.
			Dim result As Object = subject.Atanh(Arg1)
			accessor.result = DoubleType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary> Attaches to the instance of Microsoft Excel currently running on the system.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AttachResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	''' <summary>
	''' The action declares no parameters, which agrees with the Has0Params test in its CanHandle.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' Attach
		' Attach() As Excel._Application
		Dim action As New action_noparam(0)
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Attach"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property
	''' <summary>
	''' The subject is the Excel root type rather than an application, since this resolver is what
	''' produces the application object that later elements use.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.attach"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "attach"
		End Get
	End Property
	Public Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelApplicationType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Unlike the other actions here, selection ignores the previous result entirely and
			' only requires that no parameters were supplied.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim result As Object = Nothing
			Try
				Try
					' GetActiveObject looks up an Excel instance already registered in the running
					' object table by its ProgID; it throws rather than starting Excel when none
					' is found.
					result = Marshal.GetActiveObject("Excel.Application")
					' make it sure that the app object is visible, set 'Visible' attribute to true.
					result.Visible = True
					' Reached only when both the lookup and the Visible assignment succeeded.
					accessor.result = ExcelApplicationType.Result(result)
					accessor.resolved = True
				Catch
					' Any failure, from the lookup or from setting Visible, is swallowed: the
					' result becomes Null yet the accessor is still marked resolved, so callers
					' must test for a Null result instead of catching an exception.
					accessor.result = common.Result.Null
					accessor.resolved = True
				End Try
			Finally
			End Try
			Return accessor.result
		End Function 'Execute
	End Class
End Class

''' <summary> Returns the name of the author.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AuthorResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	''' <summary>
	''' No parameters are declared; the author is read as a property of the comment subject.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' Author
		' Author() As String
		Dim action As New action_comment_author(0)
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Author"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelCommentType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return StringType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.author"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "author"
		End Get
	End Property
	Public Class action_comment_author
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("comment", attributes, ExcelCommentType.Id, StringType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a comment produced by the previous element is accepted.
			If accessor.prev.result.TypeId = ExcelCommentType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim result As Object = subject.Author
			' CStr converts the late-bound value to String before it is wrapped as a string
			' result.
			accessor.result = StringType.Result(CStr(result))
			accessor.resolved = True
			Return accessor.result
		End Function 'Execute
	End Class
End Class

''' <summary> Returns or sets a value that determines whether the callout line attaches automatically.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AutoAttachResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	Protected Overrides Sub InitializeMetadata()
		' AutoAttach
		' AutoAttach() As MsoTriState
		Dim action As New action_calloutformat_autoattach(0)
		' The single action serves both reading and assigning; Execute tells them apart.
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoAttach"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelCalloutFormatType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoTriStateType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.autoattach"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "autoattach"
		End Get
	End Property
	Public Class action_calloutformat_autoattach
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, OfficeMsoTriStateType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a callout format from the previous element is accepted.
			If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' isSettingValue separates an assignment from a read; both branches take the subject
			' from accessor.prev.
			If accessor.isSettingValue Then
				' The assigned value is taken from AnyVal, converted to text with CStr and passed
				' through UndoubleQuotes, so the property always receives a String and any
				' conversion to the tri-state value is left to the late-bound set.
				Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
				' accessor.value.Obj is expected to be MsoTriState Enumeration.
				'   User may pass convenient value of boolean type such like true/false or 1/0
				Dim subject As Object = accessor.prev.result.Obj
				subject.AutoAttach = value
				' After a set the result is the subject's own result, not the assigned value, so
				' the expression still evaluates to the callout format.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim subject As Object = accessor.prev.result.Obj
				Dim result As Object = subject.AutoAttach
				' On a read the raw value is wrapped as an MsoTriState result.
				accessor.result = OfficeMsoTriStateType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class

''' <summary> Returns or sets the Automatic Complete behavior.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AutoCompleteResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	''' <summary>
	''' One string parameter, read from accessor.param1; the local holding it is written [String] in
	''' Execute because String is a keyword.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' AutoComplete_2
		' AutoComplete(ByVal String As String) As String
		Dim action As New action_range_autocomplete(0)
		action.Add(New ElementResolverParameter("String", StringType.Id, False))
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoComplete"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelRangeType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return StringType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.autocomplete"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "autocomplete"
		End Get
	End Property
	Public Class action_range_autocomplete
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("range", attributes, ExcelRangeType.Id, StringType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a range produced by the previous element is accepted.
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim [String] As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' Late-bound call to the range's AutoComplete with the parsed argument; the return is
			' converted with CStr before wrapping.
			Dim result As Object = subject.AutoComplete([String])
			accessor.result = StringType.Result(CStr(result))
			accessor.resolved = True
			Return accessor.result
		End Function 'Execute
	End Class
End Class

''' <summary> Returns the AutoCorrect object for the application.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AutoCorrectResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	Protected Overrides Sub InitializeMetadata()
		' AutoCorrect
		' AutoCorrect() As AutoCorrect
		Dim action As New action_application_autocorrect(0)
		' Read-only: no parameters and no setter branch in the action.
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoCorrect"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelAutoCorrectType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.autocorrect"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "autocorrect"
		End Get
	End Property
	Public Class action_application_autocorrect
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelAutoCorrectType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only an application object is accepted, which is what the Attach resolver produces.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject As Object = accessor.prev.result.Obj
			Dim result As Object = subject.AutoCorrect
			' Wrapping as ExcelAutoCorrectType is what lets AutoExpandListRange and
			' AutoFillFormulasInLists, whose subject is that type, be applied to this result next.
			accessor.result = ExcelAutoCorrectType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

''' <summary> Returns or sets a value that determines whether list formulas should be automatically extended to include new rows. True if list formulas should be automatically extended when rows are added to a table. The default value is True.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AutoExpandListRangeResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	Protected Overrides Sub InitializeMetadata()
		' AutoExpandListRange
		' AutoExpandListRange() As Boolean
		Dim action As New action_autocorrect_autoexpandlistrange(0)
		' One action covers both reading and assigning the flag.
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoExpandListRange"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelAutoCorrectType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.autoexpandlistrange"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "autoexpandlistrange"
		End Get
	End Property
	Public Class action_autocorrect_autoexpandlistrange
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only the AutoCorrect object returned by the AutoCorrect resolver is accepted.
			If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' BooleanVal goes through CStr, so true arrives as "True" and false as "False"
				' before UndoubleQuotes; that String is what the late-bound set receives.
				Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				' accessor.value.Obj is expected to be boolean type.
				'   User may pass convenient value of string type such like "true"/"false" or "1"/"0"
				Dim subject As Object = accessor.prev.result.Obj
				subject.AutoExpandListRange = value
				' The assigned value is not echoed back; the expression keeps evaluating to the
				' AutoCorrect object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim subject As Object = accessor.prev.result.Obj
				Dim result As Object = subject.AutoExpandListRange
				' On a read the raw value is wrapped as a boolean result.
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class

''' <summary> Returns or sets a value that determines whether list formulas should be overwritten with static values when you bind an external list to a list range on a workbook. True if list formulas should be automatically filled in an external list. The default value is True.  </summary>
<Export(GetType(common.IElementResolver))>
Public Class AutoFillFormulasInListsResolver
	Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	Protected Overrides Sub InitializeMetadata()
		' AutoFillFormulasInLists
		' AutoFillFormulasInLists() As Boolean
		Dim action As New action_autocorrect_autofillformulasinlists(0)
		' Same single read-or-assign action pattern as AutoExpandListRange.
		_actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoFillFormulasInLists"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelAutoCorrectType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.autofillformulasinlists"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "autofillformulasinlists"
		End Get
	End Property
	Public Class action_autocorrect_autofillformulasinlists
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Shares the autocorrect category and both type ids with the AutoExpandListRange
			' action; the two differ only in the property they touch.
			MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' Same conversion as AutoExpandListRange: a Boolean becomes "True" or "False" text
				' before assignment.
				Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				' accessor.value.Obj is expected to be boolean type.
				'   User may pass convenient value of string type such like "true"/"false" or "1"/"0"
				Dim subject As Object = accessor.prev.result.Obj
				subject.AutoFillFormulasInLists = value
				' Returning the subject's result keeps the AutoCorrect object as the value of the
				' expression after a set.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim subject As Object = accessor.prev.result.Obj
				Dim result As Object = subject.AutoFillFormulasInLists
				' A read wraps the late-bound value as a boolean result; no Try surrounds either
				' branch, so a failing property access propagates out of Execute.
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
