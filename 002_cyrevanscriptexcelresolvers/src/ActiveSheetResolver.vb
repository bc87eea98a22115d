' Resolves a step named ActiveSheet on three kinds of subject: an application, a window or a
' workbook. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' one action for each subject type. Each action checks its own type id in CanHandle, and each
' reads the subject's ActiveSheet member. Every action wraps the sheet as a generic ObjectType
' result and not as a sheet-specific type, so later steps see only the object type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActiveSheetResolver
    Inherits AbstractExcelResolver

    Public Class action_application_activesheet
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The application variant; it accepts results tagged with the application type id,
            ' such as those from the ActivePrinter setter, which passes the application through.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An exact string match on the previous result's type id decides the case; a window or
            ' workbook subject fails here and falls to the matching action.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActiveSheet
            ' The result is tagged ObjectType, which matches ResultTypeIds, whichever subject type
            ' supplied it.
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_window_activesheet
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The window variant accepts the window-typed results that ActiveWindowResolver
            ' produces.
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActiveSheet
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_workbook_activesheet
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The workbook variant accepts the workbook-typed results that ActiveWorkbookResolver
            ' produces.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActiveSheet
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Three actions are registered, one for each subject type listed in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_application_activesheet(0)
        _actions.Add(action0)

        Dim action1 = New action_window_activesheet(0)
        _actions.Add(action1)

        Dim action2 = New action_workbook_activesheet(0)
        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveSheet"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The id order here follows the order in which the actions are added in
            ' InitializeMetadata: application, window, then workbook.
            Return ExcelApplicationType.Id & "," & ExcelWindowType.Id & "," & ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activesheet"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activesheet"
        End Get
    End Property
End Class
