' Exposes a worksheet's EnablePivotTable flag to scripts as a boolean element that can be read or
' written. The resolver carries the descriptive metadata and registers one nested action from
' InitializeMetadata. At run time, that action confirms the previous step produced a worksheet. It
' then writes the flag from the script value or reads it back as a boolean.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute makes this resolver discoverable under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnablePivotTableResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the single worksheet action, built with Nothing as its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_worksheet_enablepivottable(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnablePivotTable"
        End Get
    End Property

    ''' <summary>
    ''' Worksheets are the only accepted subject, the same id that CanHandle compares against.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enablepivottable"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enablepivottable"
        End Get
    End Property

    Public Class action_worksheet_enablepivottable
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers under the subject key "worksheet", with the worksheet type as input and
            ' the boolean type as output.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True only when the preceding result's TypeId is the worksheet id; otherwise the
            ' action declines.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The value goes through ScriptUtils.UndoubleQuotes and is then assigned to
                ' EnablePivotTable.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnablePivotTable = v
                End With
                ' A write keeps the worksheet as the result, so a chained step still operates on
                ' that sheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnablePivotTable
                    ' A read wraps the flag with BooleanType.Result, producing a boolean-typed
                    ' step result.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
