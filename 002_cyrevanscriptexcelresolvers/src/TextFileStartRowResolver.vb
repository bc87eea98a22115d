' Exposes the TextFileStartRow setting of an Excel query table to scripts, typed as an integer.
' The exported resolver registers one nested action. That action runs only on a query-table
' subject. It then either assigns the script's integer to the table's property or returns the
' current start row as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TextFileStartRowResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	''' <summary>
	''' This is the only action in the inherited list, created with no attributes.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfilestartrow(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFileStartRow"
        End Get
    End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	''' <summary>
	''' This shared id is the resolver's identifier, and TypeId returns the same value.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.textfilestartrow"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfilestartrow"
		End Get
	End Property
#End Region
#Region "Actions"
    Public Class action_querytable_textfilestartrow
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action applies only when the chain so far ended at a query table.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' The row number comes through IntegerVal and passes through UndoubleQuotes. It is
                ' held as a String before it is assigned to TextFileStartRow.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .TextFileStartRow = sValue
                End With
                ' After a set, the query table is kept as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFileStartRow()
                    ' A get wraps the current start row as an integer result.
                    accessor.result = IntegerType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
#End Region
End Class
