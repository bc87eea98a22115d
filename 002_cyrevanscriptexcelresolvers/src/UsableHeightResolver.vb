' Exposes a read-only UsableHeight value for two kinds of script subject: the Excel application
' object and an Excel window object. InitializeMetadata registers one action per subject type.
' Each action's CanHandle matches the type id of the previous element's result. Both actions read
' the value by late binding on the wrapped object, store it on the accessor as a double result and
' mark the accessor resolved. Execute never looks at isSettingValue, so an assignment in a script
' runs the same read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UsableHeightResolver
    Inherits AbstractExcelResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_application_usableheight As New action_application_usableheight(ResolverActionAttributes.None)
        _actions.Add(action_application_usableheight)

        Dim action_window_usableheight As New action_window_usableheight(ResolverActionAttributes.None)
        _actions.Add(action_window_usableheight)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UsableHeight"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined list of both subject type ids, one for each action registered in
            ' InitializeMetadata.
            Return ExcelApplicationType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usableheight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usableheight"
        End Get
    End Property


    ' action part

    Public Class action_application_usableheight
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The first argument labels the subject kind; the last two are the subject and result
            ' type ids, matching the check in CanHandle and the DoubleType wrap in Execute.
            MyBase.New("application", attributes, ExcelApplicationType.Id, DoubleType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim __target As Object = accessor.prev.result.Obj

            ' Empty parentheses on a late-bound member read the property value from the runtime
            ' object.
            Dim __result As Object = __target.UsableHeight()

            ' The raw value is handed to DoubleType.Result with no conversion here.
            accessor.result = DoubleType.Result(__result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_window_usableheight
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same shape as the application action; only the subject label and type id differ.
            MyBase.New("window", attributes, ExcelWindowType.Id, DoubleType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim __target As Object = accessor.prev.result.Obj

            ' The window object is read the same way, by late binding, with no arguments.
            Dim __result As Object = __target.UsableHeight()

            accessor.result = DoubleType.Result(__result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


End Class
