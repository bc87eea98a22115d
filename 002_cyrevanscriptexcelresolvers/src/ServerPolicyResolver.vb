' Exposes the ServerPolicy of an Excel workbook to scripts as a read-only element. Its result type
' comes from the office script namespace rather than the Excel one. The class is exported through
' MEF and registers one action. That action's CanHandle requires a workbook subject. Its Execute
' reads ServerPolicy from the workbook and wraps it with the office server-policy result type, so
' later chain steps resolve against that office type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ServerPolicyResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the resolver's single action, with no attribute flags.
        Dim action1 As New action_workbook_serverpolicy(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_workbook_serverpolicy : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id is fully qualified as
            ' cyrevan.script.office.OfficeServerPolicyType. It is the same id that ResultTypeIds
            ' reports below.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, cyrevan.script.office.OfficeServerPolicyType.Id)
        End Sub

        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Returns True only when the previous element resolved to a workbook.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This is a read-only path: isSettingValue is not checked, and the policy object is
            ' wrapped by OfficeServerPolicyType.Result.
            Dim subObj = accessor.prev.result.Obj
            Dim repVal = subObj.ServerPolicy
            Dim result = cyrevan.script.office.OfficeServerPolicyType.Result(repVal)

            ' Setting resolved alongside result marks this chain step finished before the result
            ' is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerPolicy"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.office.OfficeServerPolicyType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.serverpolicy"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "serverpolicy"
        End Get
    End Property
End Class
