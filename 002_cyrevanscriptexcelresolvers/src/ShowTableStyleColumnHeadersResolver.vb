' Reads or assigns a pivot table's ShowTableStyleColumnHeaders flag from scripts. The exported
' resolver registers a single action that accepts only a preceding result typed as a pivot table.
' In Execute, isSettingValue chooses the branch. A write converts the script value and assigns it,
' keeping the pivot table as the result, while a read returns the property as a Boolean result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice
Imports namei = cyrevan.core.Name

''' <summary>
''' 指定是否将 PivotTable 中首列中的列标题的表格样式格式应用到 PivotTable 中的列标题。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowTableStyleColumnHeadersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only the pivot table action is registered, which matches the single subject type id
        ' returned by SubjectTypeIds.
        Dim action = New action_pivottable_showtablestylecolumnheaders(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowTableStyleColumnHeaders"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showtablestylecolumnheaders"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id so that both report
            ' "excel.showtablestylecolumnheaders".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtablestylecolumnheaders"
        End Get
    End Property

    ''' <summary>
    ''' 呈现为文字的 ShowTableStyleColumnHeaders 。
    ''' </summary>
    Public Class action_pivottable_showtablestylecolumnheaders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' The step is accepted only when the preceding result's type id equals the pivot table
            ' id.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The script value goes through BooleanVal and ScriptUtils.UndoubleQuotes and is
                ' stored as a String before it is assigned to the pivot table property.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal())
                Dim xvalue = accessor.prev.result.Obj
                xvalue.ShowTableStyleColumnHeaders = value
                ' After a write the pivot table itself stays the result, so the chain can keep
                ' using it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xvalue = accessor.prev.result.Obj
                Dim r = xvalue.ShowTableStyleColumnHeaders
                ' A read wraps the property value with BooleanType, so a value of False becomes
                ' BooleanType.Result(False).
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
