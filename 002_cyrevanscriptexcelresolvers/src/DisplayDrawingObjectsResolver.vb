' Lets a script get or set the DisplayDrawingObjects member of a workbook object. Unlike its
' boolean siblings, it takes the incoming value from AnyVal and reports results under
' ExcelXlDisplayDrawingObjectsType. The exported resolver supplies name, id and type metadata and
' registers one nested action. That action's CanHandle requires a workbook result from the
' previous step, and its Execute assigns or reads the member before marking the accessor resolved.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayDrawingObjectsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_workbook_displaydrawingobjects(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayDrawingObjects"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result id is ExcelXlDisplayDrawingObjectsType.Id rather than a boolean id, and
            ' the action's constructor passes the same id.
            Return ExcelXlDisplayDrawingObjectsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displaydrawingobjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaydrawingobjects"
        End Get
    End Property

    Public Class action_workbook_displaydrawingobjects
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXlDisplayDrawingObjectsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Set mode reads AnyVal instead of BooleanVal, passes it through
                ' ScriptUtils.UndoubleQuotes and assigns the text to the workbook's member.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .DisplayDrawingObjects = value
                End With
                ' The workbook result is returned unchanged, so further steps can act on the same
                ' workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayDrawingObjects
                    ' Read mode wraps the member value with
                    ' ExcelXlDisplayDrawingObjectsType.Result instead of BooleanType.Result.
                    accessor.result = ExcelXlDisplayDrawingObjectsType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
