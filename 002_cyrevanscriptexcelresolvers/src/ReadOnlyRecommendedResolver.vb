' Exposes the ReadOnlyRecommended property of an Excel workbook to the script engine as a Boolean
' element that can be read and written. The class is exported through MEF under the
' IElementResolver contract. InitializeMetadata registers its single nested action in the
' inherited _actions list. That action accepts the accessor only when the preceding result's
' TypeId is the workbook type. It then either reads the property into a Boolean result, or writes
' the accessor's value back and passes the workbook on.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ReadOnlyRecommendedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Attributes are Nothing here; the action's key, subject type and result type come from
        ' its own constructor.
        Dim action_workbook_readonlyrecommended As New action_workbook_readonlyrecommended(Nothing)
        _actions.Add(action_workbook_readonlyrecommended)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReadOnlyRecommended"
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
            Return "excel.readonlyrecommended"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "readonlyrecommended"
        End Get
    End Property

    Public Class action_workbook_readonlyrecommended
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The key "workbook" is passed with the workbook subject type id and the Boolean
            ' result type id, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False

        End Function
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' On a write, the accessor's result stays the workbook itself, so a chained expression
            ' keeps working on the same subject. On a read, the result becomes a Boolean wrapping
            ' the current property value. Both branches set resolved to True.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.booleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.ReadOnlyRecommended = (newValue)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.ReadOnlyRecommended
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class


End Class
