' Exposes Excel object members and worksheet functions to the script engine as MEF-exported
' element resolvers. Each resolver subclass of AbstractExcelResolver declares its name, subject
' and result type ids, and registers one or more nested ElementResolverAction objects in
' InitializeMetadata. Each action's CanHandle accepts an accessor only when the previous element's
' result has the expected subject type id. Execute then works on the late-bound object in
' accessor.prev.result.Obj: it assigns a property, reads it back, or calls a worksheet function
' with the parsed parameters. The value is wrapped in a typed Result, stored on the accessor, and
' resolved is set.
Imports System.ComponentModel.Composition
Imports System.Resources

Imports cyrevan.script.common

#Region "ExcelParameter - DataType"
''' <summary>
''' The Export attribute lets MEF discover this class as an IElementResolver; it serves both
''' parameter and pivot-field subjects through two separate actions.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DataTypeResolver
	Inherits AbstractExcelResolver


    ''' <summary>
    ''' Kept parameterless so MEF can construct the exported part; all setup happens in
    ''' InitializeMetadata.
    ''' </summary>
    Public Sub New()
        ' nothing
    End Sub

    ''' <summary>
    ''' Registers one action per subject type, and each action reads the same DataType member. The
    ''' order here matches the order of ids in SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Protected Overrides sub InitializeMetadata

        ' Handles DataType on a parameter, which can be read and written.
        Dim o As action_parameter_datatype = new action_parameter_datatype(ResolverActionAttributes.None)
        _actions.Add(o)

        ' Handles DataType on a pivot field; its Execute only reads.
        Dim s As action_pivotfield_datatype = new action_pivotfield_datatype(ResolverActionAttributes.None)
        _actions.Add(s)

    end sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "DataType"
		End Get
	End Property

    ''' <summary>
    ''' Comma-joined list of every subject type this resolver serves, one per registered action,
    ''' e.g. the parameter id followed by the pivot-field id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelParameterType.Id + "," + ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' Result ids in the same order as SubjectTypeIds, so the first result id pairs with the first
    ''' subject id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlParameterDataTypeType.Id + "," + ExcelXlPivotFieldDataTypeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared so the id can be looked up without an instance; TypeId returns this same value so
    ''' both lookups agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.datatype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Key of the image shown for this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "datatype"
        End Get
    End Property

    ''' <summary>
    ''' 指定parameter是xlPivotField 使用DataType
    ''' </summary>
	Public Class action_parameter_datatype
		Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the "parameter" element, with ExcelParameterType as the subject
            ' and ExcelXlParameterDataTypeType as the result.
            MyBase.New("parameter", attributes, ExcelParameterType.Id, ExcelXlParameterDataTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the type id of the previous element's result; the
            ' resolver, scope and context arguments are not consulted.
            If (accessor.prev.result.TypeId = ExcelParameterType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <returns>返回结果可能为 xlParameterDataType</returns>
        ''' <remarks>
        ''' This property is Read-write.
        ''' </remarks>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' One Execute serves both assignment and read; isSettingValue decides which branch
            ' runs.
            If (accessor.isSettingValue) Then
                ' The incoming value is turned into a string and surrounding double quotes are
                ' removed, so a script literal such as "\"2\"" arrives as the text 2.
                Dim xlParameterDataType As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim pendingSet As Object = accessor.prev.result.Obj
                ' Late-bound assignment on Object; conversion of the string to the member's real
                ' type is left to the target object.
                pendingSet.DataType = xlParameterDataType

                ' After a set, the result is the unchanged subject, so further member access in
                ' the same expression still works on the parameter.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pendingGet As Object = accessor.prev.result.Obj
                Dim dt = pendingGet.DataType
                ' On a read, the raw DataType value is wrapped in the parameter-data-type result.
                accessor.result = ExcelXlParameterDataTypeType.Result(dt)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
	
    ''' <summary>
    ''' 指定PivotField使用DataType
    ''' </summary>
    Public Class action_pivotfield_datatype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the "pivotfield" element, with ExcelPivotFieldType as the
            ' subject and ExcelXlPivotFieldDataTypeType as the result.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelXlPivotFieldDataTypeType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous result is a pivot field, so this action and
        ''' action_parameter_datatype never claim the same accessor.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <returns>返回xlPivotFieldDataType</returns>
        ''' <remarks>
        ''' 数据类型，只读
        ''' </remarks>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue is not checked, so every call returns the current DataType as a typed
            ' result.
            Dim pivotField As Object = accessor.prev.result.Obj
            Dim dt = pivotField.DataType
            accessor.result = ExcelXlPivotFieldDataTypeType.Result(dt)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
	
End Class
#End Region

#Region "ExcelWorkbook - Date1904"
''' <summary>
''' Exported resolver for the workbook's Date1904 flag, typed as a Boolean result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class Date1904Resolver
	Inherits AbstractExcelResolver
	
	Public Sub New()
		' nothing
	End Sub
	
	''' <summary>
	''' Registers a single action; without it, this resolver has nothing to match against.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		Dim o As action_workbook_date1904 = New action_workbook_date1904(ResolverActionAttributes.None)
		_actions.Add(o)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Date1904"
		End Get
	End Property
	
	''' <summary>
	''' A single subject id, so no comma-separated list is needed.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.date1904"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "date1904"
		End Get
	End Property

	Public Class action_workbook_date1904
		Inherits ElementResolverAction

		Public Sub New (ByVal attributes As ResolverActionAttributes)
			' Binds the action to the "workbook" element, with ExcelWorkbookType as the subject
			' and BooleanType as the result.
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
		End Sub

		''' <summary>
		''' Accepts only when the previous element resolved to a workbook.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
				Return True
			Else
				Return False
			End If

		End Function

		''' <summary>
		''' 使用 1904 坐标系（xlMacintosh） - This property is Read-write.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If (accessor.isSettingValue) Then
				' The Boolean value is turned into text with CStr (True becomes "True") and then
				' unquoted, so a string is what gets assigned.
				Dim boolValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim prev As Object = accessor.prev.result.Obj
				' Late-bound assignment; converting "True" or "False" back to the member's Boolean
				' type is left to the target object.
				prev.Date1904 = boolValue

				' The set returns the workbook result itself rather than the new flag value.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim prev As Object = accessor.prev.result.Obj
				Dim d1904 = prev.Date1904
				' On a read, the raw Date1904 value is wrapped as a BooleanType result.
				accessor.result = BooleanType.Result(d1904)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class

End Class
#End Region

#Region "ExcelFormatCondition - DateOperator"
''' <summary>
''' Exported resolver for a format condition's DateOperator, whose result is typed as a time-period
''' value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DateOperatorResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        ' nothing
    End Sub

    ''' <summary>
    ''' Registers the single read/write action for format conditions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim o As action_formatcondition_dateoperator = New action_formatcondition_dateoperator(ResolverActionAttributes.None)
        _actions.Add(o)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DateOperator"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFormatConditionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.dateoperator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "dateoperator"
        End Get
    End Property

    Public Class action_formatcondition_dateoperator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the "formatcondition" element, with ExcelFormatConditionType as
            ' the subject and ExcelXlTimePeriodsType as the result.
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelXlTimePeriodsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelFormatConditionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <remarks>
        ''' This property is Read-write.
        ''' </remarks>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The same unquote step as the other setters, so a quoted script literal is stored
                ' as bare text.
                Dim xlTimePeriods As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim prev As Object = accessor.prev.result.Obj
                prev.DateOperator = xlTimePeriods

                ' Returning the subject after a set keeps the format condition available to any
                ' chained access.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev As Object = accessor.prev.result.Obj
                ' The read is done inline and wrapped directly as a time-period result.
                accessor.result = ExcelXlTimePeriodsType.Result(prev.DateOperator)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
#End Region

#Region "WorksheetFunction - DAverage"
''' <summary>
''' Exported resolver for the worksheet function DAverage, returning a Double.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DAverageResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        ' nothing
    End Sub
    
    ''' <summary>
    ''' Declares three parameters in call order; Execute reads them back positionally through param1
    ''' to param3.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim o As New action_worksheetfunction_daverage(ResolverActionAttributes.None)

        ' The first parameter is declared with the range type id; the other two take any object.
        Dim arg1 As New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        o.Add(arg1)
        Dim arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        o.Add(arg2)
        Dim arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        o.Add(arg3)

        _actions.Add(o)
    End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "DAverage"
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
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.daverage"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "daverage"
		End Get
	End Property

    Public Class action_worksheetfunction_daverage
		Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the "worksheetfunction" element, with ExcelWorksheetFunctionType
            ' as the subject and DoubleType as the result.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

		''' <summary>
		''' Accepts any accessor whose previous result is the worksheet-function object.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
				Return True
			Else
				Return False
			End If

		End Function

		''' <returns>double</returns>
		''' <remarks>
		''' This method does not perform any action on a selection. Instead, it is a function and returns data used by another method or property of an object. 
		''' </remarks>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' The worksheet-function object is the receiver of the late-bound call below.
			Dim worksheetFunction As Object = accessor.prev.result.Obj
            ' Each script parameter is converted through ParseAccessorParam before the call, in
            ' the same order as declared in InitializeMetadata.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)  'ExcelRangeType
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)

            ' All three arguments are always passed, so the call is made with exactly three
            ' positional values.
            Dim oReturn = worksheetFunction.DAverage(arg1, arg2, arg3)
            ' The return value is wrapped as a Double result, whatever the late-bound call
            ' produced.
            accessor.result = DoubleType.Result(oReturn)
            accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
#End Region

#Region "WorksheetFunction - Days360"
''' <summary>
''' Exported resolver for the worksheet function Days360, callable with two or three arguments.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class Days360Resolver
    Inherits AbstractExcelResolver

    Public Sub New()
        ' nothing
    End Sub
    
    ''' <summary>
    ''' Registers three parameters; Execute picks the two- or three-argument call from how many
    ''' parameters the accessor actually carries.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim o As New action_worksheetfunction_days360(ResolverActionAttributes.None)

		' worksheetfunction.Days360 (StartDate EndDate Method)
		Dim arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
		o.Add(arg1)
		Dim arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
		o.Add(arg2)

		' The third parameter is used only when the accessor reports three parameters.
		Dim arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
		o.Add(arg3)

        _actions.Add(o)
    End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Days360"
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

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.days360"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "days360"
		End Get
	End Property

    Public Class action_worksheetfunction_days360
		Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the "worksheetfunction" element, with a DoubleType result.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

		''' <summary>
		''' The match depends only on the previous result's type id, as in the other
		''' worksheet-function actions.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
				Return True
			Else
				Return False
			End If

		End Function

        ''' <remarks>
        ''' This method does not perform any action on a selection. Instead, it is a function and returns data used by another method or property of an object. 
        ''' </remarks>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Object
			' Checks for two parameters first; with two, the third declared parameter is ignored
			' and Days360 is called with two arguments.
			If accessor.Has2Params Then
				Dim worksheetFunction As Object = accessor.prev.result.Obj

				Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)			
				Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)	

				' Late-bound two-argument call; the result is wrapped as a Double just as in the
				' three-argument branch.
				Dim oReturn = worksheetFunction.Days360(arg1, arg2)
				accessor.result = DoubleType.Result(oReturn)
				accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim worksheetFunction As Object = accessor.prev.result.Obj

				Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)			
				Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)	
				Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
				
				Dim oReturn = worksheetFunction.Days360(arg1, arg2, arg3)
				result = oReturn
				accessor.result = DoubleType.Result(result)
				accessor.resolved = True
			End If

			' When the accessor reports neither two nor three parameters, no branch runs:
			' accessor.result is returned as it was and resolved is not set here.
			Return accessor.result
		End Function

	End Class

End Class
#End Region

#Region "WorksheetFunction - DBCS "
''' <summary>
''' Exported resolver for the worksheet function Dbcs, which takes text and returns text.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DbcsResolver
	Inherits AbstractExcelResolver

	Public Sub New()
		' nothing
	End Sub
	
	''' <summary>
	''' Declares one string parameter, which Execute reads as param1.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		Dim o As New action_worksheetfunction_dbcs(ResolverActionAttributes.None)

		'worksheetfunction.Dbcs (Text)
		Dim arg1 As New ElementResolverParameter("Arg1", StringType.Id, False)
		o.Add(arg1)

		_actions.Add(o)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Dbcs"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorksheetFunctionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return StringType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.dbcs"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "dbcs"
		End Get
	End Property

    Public Class action_worksheetfunction_dbcs
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the "worksheetfunction" element, with StringType as the result.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts any accessor whose previous result is the worksheet-function object.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' 将字符串中的所有半角字符转换为全角字符，可对输入的文本做不了操作（见注释）
        ''' </summary>
        ''' <returns>string</returns>
        ''' <remarks>
        ''' 不能对输入的文本字符串进行更改操作，也不能将英文字母或片假名从双字节转换为单字节。
        ''' </remarks>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim worksheetFunction As Object = accessor.prev.result.Obj
            ' Only param1 is parsed; no other accessor parameters are read.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Late-bound call on the worksheet-function object with the single parsed argument.
            Dim oReturn As Object = worksheetFunction.Dbcs(arg1)
            ' CStr forces the return value to a String before wrapping; a Nothing return becomes
            ' an empty string under Visual Basic conversion rules.
            accessor.result = cyrevan.script.common.StringType.Result(CStr(oReturn))
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
#End Region
