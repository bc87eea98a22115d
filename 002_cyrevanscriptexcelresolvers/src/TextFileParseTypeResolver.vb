' Exposes the TextFileParseType setting of an Excel query table to scripts, and types its reads as
' the Excel text-parsing type. The MEF-exported resolver describes itself through its name, ids
' and image key, and adds one action in InitializeMetadata. That action runs only on a query-table
' subject. It then either assigns the script value to the table's property or returns the property
' wrapped as a parsing-type result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TextFileParseTypeResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfileparsetype(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFileParseType"
        End Get
    End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Reads are typed by the parsing-type id rather than a plain integer or string. The
			' action's constructor passes the same id.
			Return ExcelXlTextParsingTypeType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.textfileparsetype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfileparsetype"
		End Get
	End Property
#End Region
#Region "Actions"
    Public Class action_querytable_textfileparsetype
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The result type id given here matches ResultTypeIds, so the action and the resolver
            ' report the same result type.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlTextParsingTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The subject is valid only when the previous result's type id is the query table id.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' The value arrives through AnyVal. After UndoubleQuotes, it is assigned to
                ' TextFileParseType with no further conversion in this method.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .TextFileParseType = sValue
                End With
                ' The table, not the assigned value, becomes the result of the set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFileParseType()
                    ' The read value is wrapped by the parsing-type helper, so later steps see the
                    ' parsing-type id.
                    accessor.result = ExcelXlTextParsingTypeType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
#End Region
End Class
