' Lets scripts read and set Excel members on a workbook, list object, control format,
' error-checking options or OLE object. Each resolver class is exported to MEF as an
' IElementResolver. Its InitializeMetadata builds one or two actions and adds them to _actions.
' Its properties give the subject type ids it applies to and the type id of its result. When a
' script step is evaluated, an action's CanHandle checks the type id of the previous step's
' result. Execute then takes that result's object, reads, calls or assigns the named member,
' stores the result on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF find this class under the IElementResolver contract, so no
''' constructor call appears in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LinkInfoResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Builds the one workbook action and declares four parameters: Name, LinkInfo, Type and
	''' EditionRef. Execute passes parsed arguments to LinkInfo in the same positional order.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a_workbook_linkinfo = New action_workbook_linkinfo(ResolverActionAttributes.None)

	    Dim param1 = New ElementResolverParameter("Name", StringType.Id, False)
	    a_workbook_linkinfo.Add(param1)
	    Dim param2 = New ElementResolverParameter("LinkInfo", ExcelXlLinkInfoType.Id, False)
	    a_workbook_linkinfo.Add(param2)
	    Dim param3 = New ElementResolverParameter("Type", ObjectType.Id, False)
	    a_workbook_linkinfo.Add(param3)
	    Dim param4 = New ElementResolverParameter("EditionRef", ObjectType.Id, False)
	    a_workbook_linkinfo.Add(param4)
	    _actions.Add(a_workbook_linkinfo)
	End Sub

    ''' <summary>
    ''' This name matches the member that Execute calls on the workbook object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
		Get 
			Return "LinkInfo" 
		End Get
    End Property
	
    ''' <summary>
    ''' This id agrees with the type id that CanHandle below checks, so what the resolver advertises
    ''' and what its action accepts stay in step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
		Get 
            Return ExcelWorkbookType.Id
		End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
		Get 
            Return ObjectType.Id
		End Get
    End Property
	
	''' <summary>
	''' Id is Shared, so other code can name this resolver's id without an instance; TypeId returns
	''' the same string.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.linkinfo"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "linkinfo"
		End Get
	End Property
	
	''' <summary>
	''' The base constructor receives the action name "workbook", its attributes, and the subject
	''' and result type ids.
	''' </summary>
	Public Class action_workbook_linkinfo
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ObjectType.Id)
		End Sub
		
		''' <summary>
		''' Accepts the step only when the previous result is tagged with the workbook type id.
		''' Other subjects are left for other actions.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Branches on how many arguments the script supplied. With two, three or four, each one is
		''' parsed by ScriptUtils.ParseAccessorParam and passed to LinkInfo by position. With any
		''' other count, including zero, one or five, no branch runs. resolved is then left unset,
		''' and whatever accessor.result already held is returned.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.Has2Params Then
				Dim obj = accessor.prev.result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value = obj.LinkInfo(param0, param1)
                ' The return value is wrapped as a generic object result, which matches the
                ' ObjectType id declared in ResultTypeIds.
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
			ElseIf accessor.Has3Params Then
				Dim obj = accessor.prev.result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value = obj.LinkInfo(param0, param1, param2)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
			ElseIf accessor.Has4Params Then
				Dim obj = accessor.prev.result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value = obj.LinkInfo(param0, param1, param2, param3)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
			End If
			' Returned from every path, so the caller sees the same value that was stored on the
			' accessor.
			Return accessor.result
		End Function
	End Class
End Class

<Export(GetType(IElementResolver))>
Public Class LinkSourcesResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Declares one parameter, Type, which is the only argument Execute can forward.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a_workbook_linksources = New action_workbook_linksources(ResolverActionAttributes.None)

        Dim param1 = New ElementResolverParameter("Type", ObjectType.Id, False)
        a_workbook_linksources.Add(param1)
        _actions.Add(a_workbook_linksources)
	End Sub

    Public Overrides ReadOnly Property Name As String
		Get 
			Return "LinkSources" 
		End Get
    End Property
	
    ''' <summary>
    ''' Only workbooks are served, the same subject the action's CanHandle checks.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
		Get 
            Return ExcelWorkbookType.Id
		End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
		Get 
            Return ObjectType.Id
		End Get
    End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.linksources"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "linksources"
		End Get
	End Property
	
	Public Class action_workbook_linksources
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ObjectType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Two call forms are handled. With no arguments, LinkSources is called bare. With one
		''' argument, it is parsed and forwarded. With two or more arguments, neither branch runs
		''' and the accessor comes back unresolved with its earlier result.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.Has0Params Then
				Dim obj = accessor.prev.result.Obj
                Dim value = obj.LinkSources()
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
			ElseIf accessor.Has1Params Then
				Dim obj = accessor.prev.result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value = obj.LinkSources(param0)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class

<Export(GetType(IElementResolver))>
Public Class ListChangesOnNewSheetResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' No parameters are declared, because the member is only read or assigned as a property.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim a_workbook_listchangesonnewsheet = New action_workbook_listchangesonnewsheet(ResolverActionAttributes.None)

        _actions.Add(a_workbook_listchangesonnewsheet)
	End Sub

    Public Overrides ReadOnly Property Name As String
		Get 
			Return "ListChangesOnNewSheet" 
		End Get
    End Property
	
    Public Overrides ReadOnly Property SubjectTypeIds As String
		Get 
            Return ExcelWorkbookType.Id
		End Get
    End Property

    ''' <summary>
    ''' A boolean result id, unlike the object ids of the link resolvers above; the getter below
    ''' wraps the value to match.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
		Get 
            Return BooleanType.Id
		End Get
    End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.listchangesonnewsheet"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "listchangesonnewsheet"
		End Get
	End Property
	
	Public Class action_workbook_listchangesonnewsheet
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
			Return False
		End Function
		
		''' <summary>
		''' One action serves both reading and writing: isSettingValue picks the assignment branch,
		''' otherwise the property is read.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
                ' The boolean is turned into text by CStr before quotes are stripped, so True
                ' reaches the property as the string "True" and False as "False".
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim obj = accessor.prev.result.Obj
                obj.ListChangesOnNewSheet = value
                ' An assignment yields the previous result, not the new value, so a chained script
                ' step keeps working on the same workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
                Dim value = obj.ListChangesOnNewSheet
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class

<Export(GetType(IElementResolver))>
Public Class ListColumnsResolver
	Inherits AbstractExcelCollectionResolver

	''' <summary>
	''' Registers one action with no parameters; the member is a plain property read.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_listobject_listcolumns = New action_listobject_listcolumns(ResolverActionAttributes.None)

        _actions.Add(action_listobject_listcolumns)
	End Sub

    Public Overrides ReadOnly Property Name As String
		Get 
			Return "ListColumns" 
		End Get
    End Property
	
    ''' <summary>
    ''' The subject here is a list object, not a workbook, so CanHandle rejects workbook results.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
		Get 
            Return ExcelListObjectType.Id
		End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
		Get 
            ' The result is tagged as the list columns collection type. A later step's CanHandle
            ' can then match on that type id.
            Return ExcelListColumnsType.Id
		End Get
    End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.listcolumns"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "listcolumns"
		End Get
	End Property
	
	Public Class action_listobject_listcolumns
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelListColumnsType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True
			Return False
		End Function
		
		''' <summary>
		''' There is no isSettingValue check here. Every call, even one made while a value is being
		''' set, reads ListColumns and resolves to the collection.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
            Dim value = obj.ListColumns
            accessor.result = ExcelListColumnsType.Result(value)
            accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class

<Export(GetType(IElementResolver))>
Public Class ListCountResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' One action on a control format subject, with no declared parameters.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_controlformat_listcount = New action_controlformat_listcount(ResolverActionAttributes.None)

        _actions.Add(action_controlformat_listcount)
	End Sub

    Public Overrides ReadOnly Property Name As String
		Get 
			Return "ListCount" 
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
			Return "excel.listcount"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "listcount"
		End Get
	End Property
	
	Public Class action_controlformat_listcount
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, IntegerType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then Return True
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' When a value is being set, the integer is converted to text by CStr before quotes
			' are stripped. For example, 42 reaches ListCount as "42".
			If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
				Dim obj = accessor.prev.result.Obj
                obj.ListCount = value
                ' After an assignment, the previous result is passed on, so the chain stays on the
                ' control format object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
                Dim value = obj.ListCount
                ' Reading wraps the property value as an integer result, matching the IntegerType
                ' id declared above.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class

<Export(GetType(IElementResolver))>
Public Class ListDataValidationResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' One action on an error-checking options subject; it follows the same read/write pattern as
	''' the ListChangesOnNewSheet action.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_errorcheckingoptions_listdatavalidation = New action_errorcheckingoptions_listdatavalidation(ResolverActionAttributes.None)

        _actions.Add(action_errorcheckingoptions_listdatavalidation)
	End Sub

    Public Overrides ReadOnly Property Name As String
		Get 
			Return "ListDataValidation" 
		End Get
    End Property
	
    Public Overrides ReadOnly Property SubjectTypeIds As String
		Get 
            Return ExcelErrorCheckingOptionsType.Id
		End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
		Get 
            Return BooleanType.Id
		End Get
    End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.listdatavalidation"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "listdatavalidation"
		End Get
	End Property
	
	Public Class action_errorcheckingoptions_listdatavalidation
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, BooleanType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then Return True
			Return False
		End Function
		
		''' <summary>
		''' The boolean path matches ListChangesOnNewSheet: setting sends the CStr text of
		''' BooleanVal, and reading wraps the value as a boolean result.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim obj = accessor.prev.result.Obj
                obj.ListDataValidation = value
                ' Setting hands back the previous result, so the next step still works on the
                ' error-checking options object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
                Dim value = obj.ListDataValidation
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class

<Export(GetType(IElementResolver))>
Public Class ListFillRangeResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers two actions, one for each subject type. Each action's CanHandle accepts only its
	''' own type id, so at most one of them accepts a given previous result.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_controlformat_listfillrange = New action_controlformat_listfillrange(ResolverActionAttributes.None)

        _actions.Add(action_controlformat_listfillrange)
		Dim action_oleobject_listfillrange = New action_oleobject_listfillrange(ResolverActionAttributes.None)

        _actions.Add(action_oleobject_listfillrange)
	End Sub

    Public Overrides ReadOnly Property Name As String
		Get 
			Return "ListFillRange" 
		End Get
    End Property
	
    Public Overrides ReadOnly Property SubjectTypeIds As String
		Get 
            ' Joins the two subject ids with a comma, giving the control format id, then ",", then
            ' the OLE object id, to list both subjects this resolver serves.
            Return ExcelControlFormatType.Id + "," + ExcelOLEObjectType.Id
		End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
		Get 
            Return StringType.Id
		End Get
    End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.listfillrange"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "listfillrange"
		End Get
	End Property
	
	''' <summary>
	''' Handles ListFillRange when the previous result is a control format.
	''' </summary>
	Public Class action_controlformat_listfillrange
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, StringType.Id)
		End Sub
		
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then Return True
			Return False
		End Function
		
		''' <summary>
		''' Setting takes the text from StrVal and strips its double quotes before assigning;
		''' reading converts the member value with CStr and wraps it as a string result.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
                obj.ListFillRange = value
                accessor.result = accessor.prev.result
                ' After an assignment, the previous result is passed on, so a chained step keeps
                ' the same control format.
                accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
                Dim value = obj.ListFillRange
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
	
	''' <summary>
	''' Same logic as the control format action above; only the action name and the accepted subject
	''' type id differ.
	''' </summary>
	Public Class action_oleobject_listfillrange
		Inherits ElementResolverAction
		
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, StringType.Id)
		End Sub
		
		''' <summary>
		''' Accepts only OLE object results, so it never competes with the control format action for
		''' the same step.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
			Return False
		End Function
		
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
                ' The string is stripped of surrounding double quotes before it is assigned to the
                ' OLE object's ListFillRange.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
				Dim obj = accessor.prev.result.Obj
                obj.ListFillRange = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
                Dim value = obj.ListFillRange
                ' CStr turns the member value into text before it is wrapped as a string result,
                ' matching the StringType id in ResultTypeIds.
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
