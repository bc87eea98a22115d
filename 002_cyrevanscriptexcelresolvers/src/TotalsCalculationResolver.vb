' Lets scripts read and assign the TotalsCalculation member of an Excel list column. MEF exports
' the class as an IElementResolver, and InitializeMetadata registers one action. That action runs
' only when the previous element produced a list column. On a set, the action stores the script
' value and keeps the column as the result. On a get, it wraps the current setting in
' ExcelXlTotalsCalculationType.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TotalsCalculationResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_listcolumn_totalscalculation = New action_listcolumn_totalscalculation(0)
        _actions.Add(action_listcolumn_totalscalculation)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TotalsCalculation"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListColumnType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the dedicated ExcelXlTotalsCalculationType rather than
            ' ObjectType, so reads are wrapped with that type's Result.
            Return ExcelXlTotalsCalculationType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.totalscalculation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "totalscalculation"
        End Get
    End Property

    Public Class action_listcolumn_totalscalculation : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ExcelXlTotalsCalculationType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check looks only at the previous result's TypeId. For example, a list-object
            ' result is rejected even though a list object holds list columns.
            If (accessor.prev.result.TypeId = ExcelListColumnType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' Writes take AnyVal rather than a typed getter, so whatever remains after
                ' ScriptUtils.UndoubleQuotes is assigned as it stands.
                Dim valueAny = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim objpart = accessor.prev.result.Obj
                objpart.TotalsCalculation = valueAny
                ' After a set, the result stays the list-column wrapper, not the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objpart = (accessor.prev.result.Obj)
                Dim obj = objpart.TotalsCalculation
                ' A get returns the value wrapped in ExcelXlTotalsCalculationType, which matches
                ' ResultTypeIds.
                accessor.result = ExcelXlTotalsCalculationType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
