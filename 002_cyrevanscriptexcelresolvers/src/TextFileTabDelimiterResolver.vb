' Gives scripts get and set access to the TextFileTabDelimiter flag of an Excel query table as a
' boolean. The MEF-exported resolver adds one action in InitializeMetadata. That action handles an
' element only when the preceding result is a query table. Its Execute either stores the script's
' boolean on that table or reads the flag back as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TextFileTabDelimiterResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	''' <summary>
	''' This single action, with no attributes set, is the resolver's only handler.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfiletabdelimiter(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFileTabDelimiter"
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
			Return "excel.textfiletabdelimiter"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfiletabdelimiter"
		End Get
	End Property
#End Region
#Region "Actions"
    Public Class action_querytable_textfiletabdelimiter
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action declines whenever the previous result's type id is not the query table
            ' id.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' The flag is read through BooleanVal and passed through UndoubleQuotes. It is
                ' held as a String when it is assigned to TextFileTabDelimiter.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .TextFileTabDelimiter = sValue
                End With
                ' A set passes the query table on as the result rather than the new flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFileTabDelimiter()
                    ' A get wraps the current flag as a boolean result.
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
#End Region
End Class
