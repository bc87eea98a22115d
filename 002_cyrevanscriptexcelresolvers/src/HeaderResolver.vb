' Gets or sets the Header setting of a sort object for the script engine, exported via MEF as an
' IElementResolver. Its one action runs only when the preceding chain result has the sort type id.
' The result is typed as the yes/no/guess enumeration wrapper rather than as a plain boolean, and
' an assignment hands back the sort object so the chain continues on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HeaderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registers the single action with Nothing attributes.
        Dim a1 As New action_sort_header(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Header"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSortType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlYesNoGuessType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.header"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "header"
        End Get
    End Property
#Region "actions"

    Public Class action_sort_header
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, ExcelXlYesNoGuessType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matching is by the previous result's type id alone.
            If Not accessor.Prev.Result.TypeId = ExcelSortType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is passed through UndoubleQuotes without typing, so the late-bound
                ' assignment gets whatever the script supplied and nothing here checks it against
                ' the enumeration.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim sort As Object = accessor.Prev.Result.Obj
                sort.Header = value
                ' An assignment returns the sort subject, not the written value.
                accessor.result = accessor.Prev.Result
                accessor.resolved = True
            Else
                Dim sort As Object = accessor.Prev.Result.Obj
                Dim value = sort.Header
                ' Wrapped through ExcelXlYesNoGuessType, so later chain elements see the
                ' enumeration type id rather than a boolean one.
                accessor.result = ExcelXlYesNoGuessType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class
#End Region

End Class
