' Gives scripts read and write access to the WebTables property of an Excel query table, treating
' the value as a string. One action is registered at metadata setup. Its CanHandle admits it only
' after an element whose result is a query table, and its Execute either assigns a new value or
' wraps the current one as a string result. The shared Id and the overridden name, type-id and
' image-key properties identify the resolver to the engine.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class WebTablesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passing Nothing leaves the action without attributes. No parameters are added because
        ' the property is accessed without arguments.
        Dim action_querytable_webtables As New action_querytable_webtables(Nothing)
        Me._actions.Add(action_querytable_webtables)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "WebTables"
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
            Return "excel.webtables"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "webtables"
        End Get
    End Property


    Public Class action_querytable_webtables : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared. The object it wraps is not inspected
            ' until Execute.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal is run through UndoubleQuotes before it reaches the query table.
                Dim nValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim qt As Object = accessor.prev.result.Obj
                ' This is a late-bound assignment on an Object-typed reference, resolved against
                ' the query table at run time.
                qt.WebTables = nValue
                ' A set hands back the previous result unchanged, keeping the query table as the
                ' subject of any further access.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                 Dim qt As Object = accessor.prev.result.Obj
                 Dim attrVal As Object = qt.WebTables
                 ' A get wraps the raw property value as a string-typed result.
                 accessor.result = StringType.Result(attrVal)
                 accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
