' Reads or writes the RowNumbers flag of an Excel query table. Execute follows the same two paths
' as the other boolean property resolvers. On assignment it converts the accessor's boolean value
' with UndoubleQuotes, stores it, and passes the query table on as the result. On read it wraps
' the current flag as a boolean. No parameters are registered.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowNumbersResolver
    Inherits AbstractExcelResolver
#Region " metadata "

    Public Class action_querytable_rownumbers
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the query-table type id of the previous result is matched.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean value goes through UndoubleQuotes before it is assigned.
                Dim value = UndoubleQuotes(accessor.value.BooleanVal)
                Dim env = accessor.prev.result.Obj
                env.RowNumbers = value
                ' Keeping the previous result lets a chained expression go on working with the
                ' query table after the set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim env = accessor.prev.result.Obj
                Dim result = env.RowNumbers

                ' The read path wraps the flag with BooleanType, which matches ResultTypeIds.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_querytable_rownumbers = Nothing

        x = New action_querytable_rownumbers(Nothing)
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowNumbers"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rownumbers"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rownumbers"
        End Get
    End Property
#End Region

End Class
