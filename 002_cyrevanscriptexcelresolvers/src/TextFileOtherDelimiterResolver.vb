' Maps the TextFileOtherDelimiter setting of an Excel query table into the script language as a
' string. The exported resolver registers one nested action. That action is chosen only when the
' preceding element resolved to a query table. Its Execute either stores the incoming string on
' that table or returns the current setting wrapped as a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TextFileOtherDelimiterResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	''' <summary>
	''' This is the only action added here, created with no attributes set.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfileotherdelimiter(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFileOtherDelimiter"
        End Get
    End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.textfileotherdelimiter"
		End Get
	End Property
	''' <summary>
	''' TypeId returns the shared Id, so code holding only the class and code holding an instance
	''' see the same identifier.
	''' </summary>
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfileotherdelimiter"
		End Get
	End Property
#End Region
#Region "Actions"
    Public Class action_querytable_textfileotherdelimiter
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Compares the previous result's type id with the query table id and declines on any
            ' mismatch.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' The value is read as a string through StrVal and passed through UndoubleQuotes
                ' before it is written.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                With accessor.prev.result.Obj
                    .TextFileOtherDelimiter = sValue
                End With
                ' A set leaves the query table as the result, not the new delimiter.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFileOtherDelimiter()
                    ' A get wraps the current delimiter as a string result.
                    accessor.result = StringType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
#End Region
End Class
