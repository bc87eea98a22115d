' Exposes the TextFilePromptOnRefresh flag of an Excel query table to scripts as a boolean. The
' resolver is exported through MEF and adds a single action in InitializeMetadata. That action
' handles an element only when the preceding result is a query table. Its Execute either assigns
' the script's boolean to the table or reads the current flag back as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TextFilePromptOnRefreshResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	''' <summary>
	''' The action is created with no attributes and is the only one placed in the inherited action
	''' list.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfilepromptonrefresh(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFilePromptOnRefresh"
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
	''' <summary>
	''' This shared id lets other code name the resolver without an instance. TypeId forwards to it.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.textfilepromptonrefresh"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfilepromptonrefresh"
		End Get
	End Property
#End Region
#Region "Actions"
    Public Class action_querytable_textfilepromptonrefresh
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides whether this action applies.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' The flag is read through BooleanVal and passed through UndoubleQuotes. It is
                ' held as a String before it is assigned to the property.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .TextFilePromptOnRefresh = sValue
                End With
                ' The set leaves the table as the chain's result, so the assigned flag is not
                ' returned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFilePromptOnRefresh()
                    ' The read flag is wrapped as a boolean result, which matches ResultTypeIds.
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
#End Region
End Class
