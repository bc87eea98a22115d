' Lets a script purge a workbook's change history through a PurgeChangeHistoryNow step.
' InitializeMetadata registers one workbook action with two parameter descriptors: an integer Days
' and an object SharingPassword. When the previous result is typed as a workbook, Execute parses
' one or two script arguments and calls PurgeChangeHistoryNow on the workbook object with the same
' count. It then passes the workbook result through unchanged.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PurgeChangeHistoryNowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' @subject: workbook
        ' @result1: Empty
        ' @param1: Days
        ' @param2: SharingPassword
        Dim action_workbook_purgechangehistorynow As New action_workbook_purgechangehistorynow(Nothing)
        ' Days is registered first and SharingPassword second, matching param1 and param2 in
        ' Execute.
        Dim action_workbook_purgechangehistorynow_param1__Days As New ElementResolverParameter("Days", IntegerType.Id, False)
        action_workbook_purgechangehistorynow.Add(action_workbook_purgechangehistorynow_param1__Days)
        Dim action_workbook_purgechangehistorynow_param2__SharingPassword As New ElementResolverParameter("SharingPassword", ObjectType.Id, False)
        action_workbook_purgechangehistorynow.Add(action_workbook_purgechangehistorynow_param2__SharingPassword)
        Me._actions.Add(action_workbook_purgechangehistorynow)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PurgeChangeHistoryNow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.purgechangehistorynow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "purgechangehistorynow"
        End Get
    End Property

    Public Class action_workbook_purgechangehistorynow
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Only the previous result's TypeId is checked; argument count is not, so a step with zero
        ''' arguments is still accepted and reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Checks for one argument before two. A call with Days only takes the first branch and
        ''' calls PurgeChangeHistoryNow(param1), while Days plus SharingPassword takes the second.
        ''' With no arguments neither branch runs, so resolved is left untouched and the existing
        ''' accessor.result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                prevObj.PurgeChangeHistoryNow(param1)
                ' Handing back the previous result lets a following step keep the same workbook as
                ' its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                prevObj.PurgeChangeHistoryNow(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
