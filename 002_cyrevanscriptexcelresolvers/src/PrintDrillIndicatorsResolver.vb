' Reads or writes the PrintDrillIndicators property of an Excel pivot-table object from script,
' through one action on a MEF-exported resolver. Unlike the page-setup resolvers, its subject is
' the pivot-table type. CanHandle admits a step only when the previous result has that type id.
' Execute then assigns the script's boolean value, or reads the property back as a boolean result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Export makes this class discoverable through MEF as an IElementResolver.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PrintDrillIndicatorsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pivottable_printdrillindicators(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintDrillIndicators"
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
            Return "excel.printdrillindicators"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String

        Get
            Return "printdrillindicators"
        End Get
    End Property

    Public Class action_pivottable_printdrillindicators
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The pivot-table subject and boolean result ids here mirror SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only the previous step's result type id is checked.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken through BooleanVal, passed through UndoubleQuotes and held as
                ' a String before it is assigned to the pivot table.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim pivottable = accessor.prev.result.Obj
                pivottable.PrintDrillIndicators = val
                ' A write keeps the previous pivot-table result as this step's result, so chained
                ' steps still see the pivot table.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim pivottable = accessor.prev.result.Obj
                Dim result As Object = pivottable.PrintDrillIndicators

                ' A read wraps the property value with BooleanType.Result.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
