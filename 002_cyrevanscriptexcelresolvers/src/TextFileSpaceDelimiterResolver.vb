' Maps the TextFileSpaceDelimiter flag of an Excel query table into the script language as a
' boolean. InitializeMetadata adds one nested action. That action accepts an element only when the
' previous step produced a query table. Execute then either writes the script's boolean onto that
' table or reads the flag back as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container discover this resolver as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class TextFileSpaceDelimiterResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfilespacedelimiter(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFileSpaceDelimiter"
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
			Return "excel.textfilespacedelimiter"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	''' <summary>
	''' ImageKeys returns a lowercase form of Name.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfilespacedelimiter"
		End Get
	End Property
#End Region
#Region "Actions"
    Public Class action_querytable_textfilespacedelimiter
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared with the query table id.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' The flag is read through BooleanVal and passed through UndoubleQuotes. It is
                ' then assigned to TextFileSpaceDelimiter from a String variable.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .TextFileSpaceDelimiter = sValue
                End With
                ' A set returns the table itself, not the assigned flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFileSpaceDelimiter()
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
