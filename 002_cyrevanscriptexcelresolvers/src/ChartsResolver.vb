' Resolves the Charts collection from an Excel application or workbook, exported through MEF as an
' IElementResolver. It derives from AbstractExcelCollectionResolver, unlike the other resolvers
' here, which use AbstractExcelResolver. InitializeMetadata registers one action per subject, and
' each action accepts only a previous result of its own type id. Both actions read the Charts
' member and wrap it with ExcelSheetsType.Result, so the result carries the sheets type id
' declared in ResultTypeIds. Neither action handles an index argument or an assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script

<Export(GetType(IElementResolver))> _
Public Class ChartsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overloads Overrides Sub InitializeMetadata()
        Dim a = New action_application_charts(0)
        _actions.Add(a)

        Dim b = New action_workbook_charts(0)
        _actions.Add(b)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Charts"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined ids for the application and workbook subjects, matching the two actions
            ' registered above.
            Return ExcelApplicationType.Id & "," & ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is declared as the sheets type, which is the same id each action wraps
            ' Charts with.
            Return ExcelSheetsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.charts"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "charts"
        End Get
    End Property

    '////////////////////////////////////////////////////////////////

    Public Class action_application_charts
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelSheetsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only an application result. A workbook result is matched by
            ' action_workbook_charts.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim val = .Charts
                accessor.result = ExcelSheetsType.Result(val)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
    End Class

    Public Class action_workbook_charts
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelSheetsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Identical read to the application action; only the subject type differs.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim val = .Charts
                accessor.result = ExcelSheetsType.Result(val)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
    End Class
End Class
