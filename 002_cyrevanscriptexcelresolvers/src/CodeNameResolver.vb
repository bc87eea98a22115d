' Exposes the CodeName property of Excel charts, workbooks and worksheets as a script element.
' InitializeMetadata registers one action per subject type. Each action's CanHandle matches the
' previous element's result type id, and its Execute reads CodeName late-bound from the underlying
' object, converts it with CStr and stores it as a resolved string result. The three actions
' differ only in the subject type they are constructed with and check for.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CodeNameResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action is constructed with its subject type and the string result type; the metadata
    ''' lists below mirror these three subject types.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_chart_codename(ResolverActionAttributes.None)
        _actions.Add(action1)

        Dim action2 As New action_workbook_codename(ResolverActionAttributes.None)
        _actions.Add(action2)

        Dim action3 As New action_worksheet_codename(ResolverActionAttributes.None)
        _actions.Add(action3)
    End Sub

    Public Class action_chart_codename
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' CodeName is read through late binding because the subject is typed Object, and CStr
        ''' turns the value into the string wrapped by StringType.Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            Dim result As Object = subject.CodeName
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_workbook_codename
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same body as the chart action, with only the CanHandle guard differing, so any change to
        ''' how CodeName is read must be repeated in all three actions.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            Dim result As Object = subject.CodeName
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_codename
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores the result before setting resolved so the step counts as done, then returns the
        ''' same wrapped string.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            Dim result As Object = subject.CodeName
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#Region " Metadata "

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CodeName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the three subject types, one per action; the single string
            ' result type covers all of them.
            Return ExcelChartType.Id & "," & ExcelWorkbookType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.codename"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so instances and the type share the identifier excel.codename.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CodeNameResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "codename"
        End Get
    End Property

#End Region

End Class
