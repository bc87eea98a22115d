' Gives scripts access to DefaultTableStyle on Excel workbook values, exported via MEF as an
' IElementResolver. InitializeMetadata registers one nested action, which accepts only workbook
' subjects. A set converts AnyVal to text through UndoubleQuotes and assigns it by late binding. A
' get returns the current style as an untyped object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DefaultTableStyleResolver
    Inherits AbstractExcelResolver

    Public Class action_workbook_defaulttablestyle
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id _
                           , ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The previous element's result type id must equal the workbook id for this action to
            ' run.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal lets any script value type through; it is stored as a String before
                ' assignment.
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.DefaultTableStyle = s
                ' The result after a set is the workbook itself, so chaining continues on the same
                ' object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim x As Object = o.DefaultTableStyle
                ' ObjectType keeps the read style untyped, mirroring the ObjectType id declared
                ' for results.
                accessor.result = ObjectType.Result(x)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_defaulttablestyle As New action_workbook_defaulttablestyle(Nothing)
        _actions.Add(action_workbook_defaulttablestyle)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultTableStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.defaulttablestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaulttablestyle"
        End Get
    End Property
End Class
