' Exposes a worksheet's EnableSelection property to scripts, typed with ExcelXlEnableSelectionType
' instead of Boolean. A single action is registered. It applies when the preceding step yielded a
' worksheet, and then either assigns the property or reads it through late binding on the
' worksheet object.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EnableSelectionResolver
    Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
        
        Dim action_worksheet_enableselection As New action_worksheet_enableselection(0)
        _actions.Add(action_worksheet_enableselection)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "EnableSelection"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorksheetType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' The declared result type matches the wrapper used in the read branch of the action,
			' so the two must change together.
			Return ExcelXlEnableSelectionType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enableselection"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enableselection"
		End Get
	End Property
    
    Public Class action_worksheet_enableselection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelXlEnableSelectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelWorksheetType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' Unlike the Boolean resolvers, the incoming value is taken as AnyVal, so whatever
                ' the script supplied is passed, after UndoubleQuotes, to the late-bound setter,
                ' which decides at run time whether it fits the property.
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.EnableSelection = valueStr
                ' A set yields the worksheet again, so a chained step continues on the same sheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableSelection
                ' Read values are wrapped with ExcelXlEnableSelectionType.Result, which gives them
                ' the type id advertised in ResultTypeIds.
                accessor.result = ExcelXlEnableSelectionType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
