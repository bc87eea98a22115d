' Gives scripts read access to a workbook's Permission object. The single action accepts a step
' whose previous result is an ExcelWorkbookType. It fetches Permission through late binding and
' wraps it in the office library's OfficePermissionType. Unlike the neighbouring Boolean and
' integer resolvers, it has no write path.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF export registers the class under IElementResolver for discovery.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PermissionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_workbook_permission As New action_workbook_permission(ResolverActionAttributes.None)
        _actions.Add(action_workbook_permission)
    End Sub

    Public Class action_workbook_permission
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, OfficePermissionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' Any workbook result qualifies, because only the TypeId of the previous step is
            ' compared.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Execute does not branch on accessor.isSettingValue, so every call runs this read.
            Dim item As Object = accessor.prev.result.Obj
            Dim permission As Object = item.Permission
            ' OfficePermissionType comes from cyrevan.script.office, which is why that namespace
            ' is imported here and not in the Boolean-only resolvers.
            accessor.result = OfficePermissionType.Result(permission)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Permission"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficePermissionType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Shared Id "excel.permission" is what the instance TypeId reports.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.permission"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "permission"
        End Get
    End Property
End Class
