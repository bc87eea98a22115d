' Lets scripts read and write the TextFileSemicolonDelimiter flag of an Excel query table as a
' boolean. The exported resolver supplies its name, ids and image key, and registers one action.
' That action is used only on a query-table subject. It then either stores the script's boolean on
' the table or returns the current flag as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TextFileSemicolonDelimiterResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	''' <summary>
	''' This is the resolver's only action, with no attributes set.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfilesemicolondelimiter(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFileSemicolonDelimiter"
        End Get
    End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.textfilesemicolondelimiter"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfilesemicolondelimiter"
		End Get
	End Property
#End Region
#Region "Actions"
    Public Class action_querytable_textfilesemicolondelimiter
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids match the outer resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action declines whenever the previous element did not resolve to a query table.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' The boolean arrives through BooleanVal and goes through UndoubleQuotes. It is
                ' held as a String when it is assigned to the property.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .TextFileSemicolonDelimiter = sValue
                End With
                ' After a set, the query table itself is passed on as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFileSemicolonDelimiter()
                    ' A get wraps the current flag as a boolean result.
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            ' The same object stored on accessor.result is returned, so callers may read either.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
