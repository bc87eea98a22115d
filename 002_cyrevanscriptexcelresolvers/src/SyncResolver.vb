' Gives scripts read access to a workbook's Sync object through a resolver exported by MEF as an
' IElementResolver. InitializeMetadata registers one parameterless action. CanHandle accepts it
' when the previous chain element is a workbook. Execute reads Sync by late binding and wraps it
' as an Office sync type, so later chain steps can resolve against that type.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class SyncResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "workbook-sync"
        ' There is only a read path. Execute has no setting branch, unlike the property resolvers
        ' that check isSettingValue.
        Dim action_workbook_sync As New action_workbook_sync(0)
        _actions.Add(action_workbook_sync)
#End Region

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Sync"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.office.OfficeSyncType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sync"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sync"
        End Get
    End Property

    Public Class action_workbook_sync
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, cyrevan.script.office.OfficeSyncType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A workbook type id on the previous result is the only condition checked.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj

            Dim result As Object = subject.Sync

            ' The result is wrapped with OfficeSyncType rather than an Excel-specific type,
            ' matching ResultTypeIds declared above.
            accessor.result = cyrevan.script.office.OfficeSyncType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
