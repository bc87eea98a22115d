' Resolves FindFormat on an Excel application, both as a read that yields a cell-format value and
' as an assignment. One parameterless action is registered. CanHandle accepts the step only when
' the preceding element is an application. Execute branches on whether the accessor is setting a
' value.
Imports cyrevan.script.common
Imports cyrevan.script

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class FindFormatResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are declared, and reads and writes share this one action.
        Dim a1 As New action_application_findformat(Nothing)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FindFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCellFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.findformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "findformat"
        End Get
    End Property

    Public Class action_application_findformat
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelCellFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Assignment form: the script value is written to FindFormat as it is.
            If accessor.isSettingValue Then
                Dim val = accessor.value.AnyVal
                Dim app = accessor.prev.result.Obj
                app.FindFormat = val
                ' After an assignment the step's result is the application itself rather than the
                ' new format, so any further chaining continues on the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim app = accessor.prev.result.Obj
                ' In the read form the returned object is tagged with the cell-format type id,
                ' which is what a later step's CanHandle compares against.
                Dim ret = app.FindFormat()
                accessor.result = ExcelCellFormatType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
