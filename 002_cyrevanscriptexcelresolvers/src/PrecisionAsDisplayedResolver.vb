' Reads and writes a workbook's PrecisionAsDisplayed flag from script. The exported resolver
' registers one parameterless action, whose CanHandle accepts the accessor only when the preceding
' result is a workbook. Execute branches on isSettingValue: a write assigns the value and keeps
' the workbook as the result, while a read wraps the property as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Workbook.PrecisionAsDisplayed Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrecisionAsDisplayedResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_workbook_precisionasdisplayed(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PrecisionAsDisplayed"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.precisionasdisplayed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PrecisionAsDisplayedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "precisionasdisplayed"
        End Get
    End Property

    ''' <summary>
    ''' Workbook.PrecisionAsDisplayed Action.
    ''' </summary>
    Class action_workbook_precisionasdisplayed
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result is compared, and a matching workbook is
            ' accepted for both reading and writing.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr turns the Boolean into its text form, "True" or "False", which then passes
                ' through UndoubleQuotes; that string, not the Boolean, is what gets assigned to
                ' the property.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj = accessor.prev.result.Obj
                obj.PrecisionAsDisplayed = value
                ' Handing back the previous result leaves the workbook as the current element
                ' after the write, rather than the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value As Object = obj.PrecisionAsDisplayed
                ' The raw property value goes to BooleanType.Result with no conversion here.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
