' Gives scripts read access to a protection object's AllowDeletingColumns flag as a boolean.
' InitializeMetadata registers one action, whose CanHandle accepts the call only when the previous
' chain result is a protection object. Execute has no isSettingValue branch, so it reads the
' property and wraps it as a boolean. The resolver's name, subject id and result id describe that
' single action.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AllowDeletingColumnsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action registered, so protection objects are the only subject listed.
        Dim action_protection_allowdeletingcolumns As New action_protection_allowdeletingcolumns(Nothing)
        _actions.Add(action_protection_allowdeletingcolumns)
    End Sub
    '''<summary>protection.allowdeletingcolumns </summary>
    Public Class action_protection_allowdeletingcolumns
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The subject id passed here matches the one CanHandle checks and the one
            ' SubjectTypeIds reports.
            MyBase.New("protection", attributes, ExcelProtectionType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelProtectionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim element = accessor.prev.result.Obj

            ' A read-only path: the property value is fetched and wrapped, with no write branch.
            Dim result = element.AllowDeletingColumns

            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AllowDeletingColumns"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelProtectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.allowdeletingcolumns"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "allowdeletingcolumns"
        End Get
    End Property

End Class
