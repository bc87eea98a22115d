' Exposes DefaultPivotTableStyle on Excel workbook values to scripts, exported via MEF as an
' IElementResolver. InitializeMetadata adds one nested action that handles only workbook subjects.
' When a value is being set, Execute converts the script value to text and assigns it by late
' binding. Otherwise it returns the current style untyped, as an object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DefaultPivotTableStyleResolver
    Inherits AbstractExcelResolver

    Public Class action_workbook_defaultpivottablestyle
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id _
                           , ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Workbook is the only accepted subject; application or list data format results are
            ' declined here.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The set side takes AnyVal rather than StrVal, so whatever type the script
                ' supplied is handed to UndoubleQuotes and stored as a String.
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.DefaultPivotTableStyle = s
                ' The workbook remains the result after a set, so a chained element still operates
                ' on the workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim x As Object = o.DefaultPivotTableStyle
                ' Reads are wrapped with ObjectType, so the style comes back untyped rather than
                ' as a string.
                accessor.result = ObjectType.Result(x)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_defaultpivottablestyle As New action_workbook_defaultpivottablestyle(Nothing)
        _actions.Add(action_workbook_defaultpivottablestyle)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultPivotTableStyle"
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
            Return "excel.defaultpivottablestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaultpivottablestyle"
        End Get
    End Property
End Class
