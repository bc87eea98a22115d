' Reads the Path property from five Excel object kinds (add-in, application, auto-recover, recent
' file and workbook) and returns it as a script string. Each kind has its own nested action,
' registered in InitializeMetadata. Every action's CanHandle compares the previous result's type
' id with its own subject type, and Execute takes Obj from that previous result and reads Path
' from it. Only the auto-recover action also accepts assignment. When setting, it writes the value
' to Path and leaves the auto-recover object as the result.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PathResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Path"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The five subject type ids are joined with commas and no spaces. Supporting a new
            ' subject kind needs both an id here and a matching action in InitializeMetadata.
            Return ExcelAddInType.Id & "," &
                    ExcelApplicationType.Id & "," &
                    ExcelAutoRecoverType.Id & "," &
                    ExcelRecentFileType.Id & "," &
                    ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.path"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "path"
        End Get
    End Property

    ''' <summary>
    ''' One action per subject kind, each accepting only its own type id. For example, a previous
    ''' result of workbook type passes action_workbook_path's CanHandle test.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim addinAction = New action_addin_path(ResolverActionAttributes.None)
        _actions.Add(addinAction)

        Dim applicationAction = New action_application_path(ResolverActionAttributes.None)
        _actions.Add(applicationAction)

        Dim autorecoverAction = New action_autorecover_path(ResolverActionAttributes.None)
        _actions.Add(autorecoverAction)

        Dim recentfileAction = New action_recentfile_path(ResolverActionAttributes.None)
        _actions.Add(recentfileAction)

        Dim workbookAction = New action_workbook_path(ResolverActionAttributes.None)
        _actions.Add(workbookAction)
    End Sub

    Public Class action_addin_path
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("addin", attributes, ExcelAddInType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelAddInType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Execute does not consult isSettingValue; it always reads Path, wraps it with
        ''' StringType.Result and marks the accessor resolved. The value returned is the one stored
        ''' on the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.Path
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_application_path
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Same read-only sequence as the add-in action: take the application object from the
        ''' previous result, read Path and wrap it as a string result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.Path
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_autorecover_path
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("autorecover", attributes, ExcelAutoRecoverType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelAutoRecoverType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The only Path action with a write branch.
            If accessor.isSettingValue Then
                ' Uses StrVal, whereas the setter actions in the other resolvers take AnyVal, so
                ' Path receives the string view of the script value after UndoubleQuotes.
                Dim setting = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                Dim obj = accessor.prev.result.Obj
                obj.Path = setting

                ' After a write the result is the auto-recover object itself, not the new path, so
                ' a chained access continues on that object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Path
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_recentfile_path
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelRecentFileType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Read-only like the add-in action; the recent-file object's Path is wrapped with
            ' StringType.Result.
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.Path
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_workbook_path
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Read-only: the workbook's Path is read and returned as a string result. The resolved
            ' flag is set before returning so the caller sees the accessor as handled.
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.Path
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
