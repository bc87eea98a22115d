' Exposes a read-only UsableWidth value for the Excel application object and for an Excel window
' object. One action is registered for each subject type. Each action's CanHandle compares the
' previous element's result type id with its own subject type. Execute fetches the value by late
' binding, wraps it as a double and marks the accessor resolved. No branch checks isSettingValue,
' so a script assignment to this member performs a read as well.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UsableWidthResolver
    Inherits AbstractExcelResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_application_usablewidth As New action_application_usablewidth(ResolverActionAttributes.None)
        _actions.Add(action_application_usablewidth)

        Dim action_window_usablewidth As New action_window_usablewidth(ResolverActionAttributes.None)
        _actions.Add(action_window_usablewidth)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UsableWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Two subject type ids joined by a comma, matching the two actions added in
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
            Return "excel.usablewidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usablewidth"
        End Get
    End Property


    ' action part

    Public Class action_application_usablewidth
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Label, subject type id and result type id given to the base action; the subject id
            ' is the one CanHandle tests.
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

            ' Late-bound read: the member is resolved on the runtime object, and a missing member
            ' fails here at run time.
            Dim __result As Object = __target.UsableWidth()

            ' The value is passed to DoubleType.Result as returned, with no explicit conversion.
            accessor.result = DoubleType.Result(__result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_window_usablewidth
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Differs from the application action only in its label and the window subject type
            ' id.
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

            ' Same late-bound read as above, against a window object.
            Dim __result As Object = __target.UsableWidth()

            accessor.result = DoubleType.Result(__result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


End Class
