' Makes a pivot table's DisplayNullString flag readable and writable from scripts as a Boolean.
' The class is exported through MEF as an IElementResolver. InitializeMetadata puts one nested
' action into the inherited _actions list, and that action's CanHandle and Execute do the work
' once the preceding element has resolved to a pivot table. The closing properties describe the
' resolver, and their subject and result ids agree with those the action is built with.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' PivotTable.DisplayNullString
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayNullStringResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                     PIVOT TABLE                                    '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_pivottable_displaynullstring = New action_pivottable_displaynullstring(0)
        _actions.Add(action_pivottable_displaynullstring)
    End Sub

    Public Class action_pivottable_displaynullstring
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the element name "pivottable", with ExcelPivotTableType as the
            ' subject type and BooleanType as the result type.
            MyBase.New("pivottable", attributes, excel.ExcelPivotTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the type of the previous step's result decides the match. A previous result
            ' whose TypeId is ExcelWorksheetType.Id makes this return False.
            If accessor.prev.result.TypeId = excel.ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            ' On assignment, the incoming Boolean goes through ScriptUtils.UndoubleQuotes and is
            ' written to the pivot table held in the previous result's Obj.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim pivotTable = accessor.prev.result.Obj
                pivotTable.DisplayNullString = value
                ' After a write, the step's result is the pivot table rather than a Boolean, so a
                ' following step still works on the same pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pivotTable = accessor.prev.result.Obj
                Dim value = pivotTable.DisplayNullString
                ' A read wraps the current flag with BooleanType.Result, so the step's result
                ' carries the Boolean type id.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayNullString"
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
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displaynullstring"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displaynullstring"
        End Get
    End Property
End Class
