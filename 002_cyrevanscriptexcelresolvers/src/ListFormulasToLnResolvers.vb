' Exposes a family of Excel object members to the scripting engine as MEF-exported element
' resolvers: the ListFormulas, ListHeaderRows, ListIndex, ListNames, ListObject, ListObjects,
' List, ListRows and ListSelection members and the Ln worksheet function. Every resolver class
' publishes fixed metadata (name, subject type ids, result type ids, a shared Id returned again by
' TypeId, and an image key) and, in InitializeMetadata, adds its nested action objects to
' _actions. Each action's CanHandle accepts a step only when the previous step's result carries
' the expected subject type id. Execute then reads the wrapped object from
' accessor.prev.result.Obj, late-binds to the matching member, wraps the return value in the
' declared result type, stores it in accessor.result and sets accessor.resolved. ListIndex and
' ListSelection also branch on accessor.isSettingValue to write the member instead of reading it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it without any explicit registration; the same attribute on
''' every class below does the same for each.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ListFormulasResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the only action this resolver offers. The subject and result ids passed to the
	''' action's base constructor match SubjectTypeIds and ResultTypeIds, so changing one set means
	''' changing the other.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		Dim action_pivottable_listformulas As New action_pivottable_listformulas(0)
		_actions.Add(action_pivottable_listformulas)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListFormulas"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' A single subject id, the pivot table type, matching the only action registered
			' above.
			Return ExcelPivotTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result is EmptyType because ListFormulas is invoked only for its effect, not for
			' a value.
			Return EmptyType.Id
		End Get
	End Property

    ''' <summary>
    ''' Shared, so other code can name this resolver's type id without an instance; TypeId below
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listformulas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listformulas"
        End Get
    End Property

	Class action_pivottable_listformulas
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Base arguments are a label, the attributes, the subject type id this action accepts
			' and the result type id it produces.
			MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

		''' <summary>
		''' The decision uses only the TypeId of the previous step's result; resolver, scope and
		''' context are not consulted.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' obj is declared As Object, so every member call on it below is late bound. The
			' member is looked up at run time, and if the object lacks it the call fails only
			' then, not at compile time.
			Dim obj As Object = accessor.prev.result.Obj

			' Any return value of ListFormulas is discarded.
			obj.ListFormulas()

			' After this step the chain holds an EmptyType result instead of the pivot table, so
			' nothing can be chained onto ListFormulas.
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListHeaderRowsResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_range_listheaderrows As New action_range_listheaderrows(0)
		_actions.Add(action_range_listheaderrows)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListHeaderRows"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The Range subject, the same one that ListNamesResolver and the second
			' ListObjectResolver action accept.
			Return ExcelRangeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listheaderrows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listheaderrows"
        End Get
    End Property

	Class action_range_listheaderrows
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("range", attributes, ExcelRangeType.Id, IntegerType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj

			' The late-bound call returns an Object. It is passed unchanged to IntegerType.Result,
			' which wraps it to match ResultTypeIds.
			Dim val As Object = obj.ListHeaderRows()

			accessor.result = IntegerType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListIndexResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		' One action, on control-format subjects, serves both the read and the write of ListIndex.
		Dim action_controlformat_listindex As New action_controlformat_listindex(0)
		_actions.Add(action_controlformat_listindex)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListIndex"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelControlFormatType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listindex"
        End Get
    End Property

	Class action_controlformat_listindex
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, IntegerType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If

			Return False
        End Function
        ''' <summary>
        ''' A single Execute handles both property assignment and property reads, chosen by
        ''' accessor.isSettingValue.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
                ' The assigned value comes from accessor.value.IntegerVal. It is passed through
                ' UndoubleQuotes into a String, and that String is what the late-bound assignment
                ' below hands to ListIndex.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj As Object = accessor.prev.result.Obj
				obj.ListIndex = (val)
				' A set returns the previous result unchanged, so a chained step after the
				' assignment still operates on the same control-format object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj

                ' Read path: the property is read without arguments and the value is wrapped as an
                ' IntegerType result.
                Dim val As Object = obj.ListIndex

				accessor.result = IntegerType.Result(val)
				accessor.resolved = True
			End If


			Return accessor.result
        End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListNamesResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_range_listnames As New action_range_listnames(0)
		_actions.Add(action_range_listnames)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListNames"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelRangeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' ObjectType is the generic result id, so a step that follows ListNames sees that id,
			' not an Excel-specific one.
			Return ObjectType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listnames"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listnames"
        End Get
    End Property

	Class action_range_listnames
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj

			' The result is wrapped as ObjectType without inspecting it.
			Dim val As Object = obj.ListNames()

			accessor.result = ObjectType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListObjectResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		' ListObject is reachable from two subject kinds, so one action is registered for each.
		' Because each CanHandle tests a different id, a QueryTable subject matches only this
		' action and a Range subject only the next.
		Dim action_querytable_listobject As New action_querytable_listobject(0)
		_actions.Add(action_querytable_listobject)

		Dim action_range_listobject As New action_range_listobject(0)
		_actions.Add(action_range_listobject)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListObject"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Several subject ids are joined with commas. For example, a QueryTable id and a Range
			' id yield one string of the form "<querytable id>,<range id>".
			Return ExcelQueryTableType.Id & "," & ExcelRangeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Both actions produce a list-object result, so a single result id covers them.
			Return ExcelListObjectType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listobject"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listobject"
        End Get
    End Property

	Class action_querytable_listobject
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Same target member and result type as action_range_listobject; only the label and
			' accepted subject id differ.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelListObjectType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj

			Dim val As Object = obj.ListObject()

			' The result is typed as a list object, so ListRowsResolver, whose subject is
			' ExcelListObjectType, can be chained after this step.
			accessor.result = ExcelListObjectType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


	Class action_range_listobject
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The Range variant; apart from its label and subject id it mirrors the QueryTable
			' action above, so a change to one usually belongs in both.
			MyBase.New("range", attributes, ExcelRangeType.Id, ExcelListObjectType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj

			Dim val As Object = obj.ListObject()

			accessor.result = ExcelListObjectType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListObjectsResolver
	Inherits AbstractExcelCollectionResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_worksheet_listobjects As New action_worksheet_listobjects(0)
		_actions.Add(action_worksheet_listobjects)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListObjects"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorksheetType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The collection type id, distinct from ExcelListObjectType, so CanHandle in the
			' list-object actions does not accept this result directly.
			Return ExcelListObjectsType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listobjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listobjects"
        End Get
    End Property

	Class action_worksheet_listobjects
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelListObjectsType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj

			' Called with empty parentheses; the returned collection is wrapped as
			' ExcelListObjectsType.
			Dim val As Object = obj.ListObjects()

			accessor.result = ExcelListObjectsType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_controlformat_list As New action_controlformat_list(0)
		' Declares one parameter named Index of ObjectType on the action. Execute below accepts
		' calls with either zero arguments or this one argument.
		Dim param_controlformat_list_Index As New ElementResolverParameter("Index", ObjectType.Id, False)
		action_controlformat_list.Add(param_controlformat_list_Index)

		_actions.Add(action_controlformat_list)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "List"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelControlFormatType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ObjectType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.list"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "list"
        End Get
    End Property

	Class action_controlformat_list
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, ObjectType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If

			Return False
        End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' With no arguments the whole List value is returned; with one argument only the entry
			' selected by Index is returned.
			If accessor.Has0Params Then
				Dim obj As Object = accessor.prev.result.Obj
				Dim val As Object = obj.List()

				accessor.result = ObjectType.Result(val)
				accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj As Object = accessor.prev.result.Obj

				' The raw param1 is parsed by ScriptUtils.ParseAccessorParam before being passed,
				' so the late-bound List call receives the parsed object, not the accessor's
				' parameter holder.
				Dim pIndex As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim val As Object = obj.List(pIndex)

				accessor.result = ObjectType.Result(val)
				accessor.resolved = True
			End If


			' If the accessor has neither zero nor one parameter, neither branch runs.
			' accessor.result is then returned as it was on entry, and this method does not set
			' resolved.
			Return accessor.result
        End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListRowsResolver
	Inherits AbstractExcelCollectionResolver

	Protected Overrides Sub InitializeMetadata()

		' The single action takes a list object, typically produced by ListObjectResolver, and
		' yields its rows collection.
		Dim action_listobject_listrows As New action_listobject_listrows(0)
		_actions.Add(action_listobject_listrows)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListRows"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelListObjectType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelListRowsType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listrows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listrows"
        End Get
    End Property

	Class action_listobject_listrows
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelListRowsType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj As Object = accessor.prev.result.Obj

			' Late-bound call with no arguments; the returned collection is wrapped as
			' ExcelListRowsType to match ResultTypeIds.
			Dim val As Object = obj.ListRows()

			accessor.result = ExcelListRowsType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class ListSelectionResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		' One action on smart-tag-action subjects, serving both reads and writes of ListSelection.
		Dim action_smarttagaction_listselection As New action_smarttagaction_listselection(0)
		_actions.Add(action_smarttagaction_listselection)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "ListSelection"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelSmartTagActionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.listselection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "listselection"
        End Get
    End Property

	Class action_smarttagaction_listselection
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, IntegerType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If

			Return False
        End Function
        ''' <summary>
        ''' Same read/write split as the ListIndex action. A set returns the previous result so
        ''' chaining continues on the smart tag action; a get returns the value wrapped as
        ''' IntegerType.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
                ' The value to assign again comes from IntegerVal through UndoubleQuotes into a
                ' String before the late-bound assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj As Object = accessor.prev.result.Obj
				obj.ListSelection = (val)
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj As Object = accessor.prev.result.Obj

                ' Read path: plain property access with no arguments.
                Dim val As Object = obj.ListSelection

				accessor.result = IntegerType.Result(val)
				accessor.resolved = True
			End If


			Return accessor.result
        End Function
    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class LnResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_worksheetfunction_ln As New action_worksheetfunction_ln(0)
		' Ln takes exactly one declared parameter, Arg1, typed DoubleType, and its result is
		' DoubleType as well.
		Dim param_worksheetfunction_ln_Arg1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
		action_worksheetfunction_ln.Add(param_worksheetfunction_ln_Arg1)

		_actions.Add(action_worksheetfunction_ln)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Ln"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The subject is the worksheet-function object, so Ln is chained after a step that
			' yields ExcelWorksheetFunctionType, not after a range or a value.
			Return ExcelWorksheetFunctionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return DoubleType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ln"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ln"
        End Get
    End Property

	Class action_worksheetfunction_ln
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

			Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The worksheet-function object on which Ln is late-bound.
			Dim obj As Object = accessor.prev.result.Obj

			' Execute reads accessor.param1 directly, without the Has0Params/Has1Params branching
			' used by the List action, relying on the single Arg1 parameter declared in
			' InitializeMetadata.
			Dim pArg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
			' Ln is the worksheet natural logarithm; for example, an argument of 1 yields 0, and
			' an argument equal to e yields 1.
			Dim val As Object = obj.Ln(pArg1)

			' The value is wrapped as DoubleType, matching ResultTypeIds, and the accessor is
			' marked resolved.
			accessor.result = DoubleType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
    End Class


End Class
