' Exposes a pivot table's EnableWizard property as a Boolean script element. The resolver
' describes the element and registers one action. The action matches when the previous step's
' result is a pivot table, then reads the property or sets it through late binding on the pivot
' table object.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EnableWizardResolver
    Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
        
        Dim action_pivottable_enablewizard As New action_pivottable_enablewizard(0)
        _actions.Add(action_pivottable_enablewizard)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "EnableWizard"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPivotTableType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enablewizard"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enablewizard"
		End Get
	End Property
    
    Public Class action_pivottable_enablewizard
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Matches by type id only, comparing accessor.prev.result.TypeId with
        ''' ExcelPivotTableType.Id; a preceding step with no result would fail here with a
        ''' NullReferenceException.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelPivotTableType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' BooleanVal is passed through ScriptUtils.UndoubleQuotes and assigned late-bound,
                ' so a type mismatch surfaces only at run time.
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.EnableWizard = valueStr
                ' A set returns the pivot table result itself, so chaining continues on the same
                ' table instead of on the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableWizard
                ' The read value is wrapped as BooleanType so its type id matches ResultTypeIds.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
