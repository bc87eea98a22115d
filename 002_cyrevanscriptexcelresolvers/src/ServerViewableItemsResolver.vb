Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
<Export(GetType(IElementResolver))> _
Public Class ServerViewableItemsResolver
Inherits AbstractExcelCollectionResolver
''' <summary>
''' This resolver derives from AbstractExcelCollectionResolver rather than AbstractExcelResolver,
''' because its result is a collection object instead of a single value.
''' </summary>
Sub New()
MyBase.New()
End Sub

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing for its attributes, and it is the only entry this
        ' method adds to _actions.
        Dim action_workbook_serverviewableitems As action_workbook_serverviewableitems = New action_workbook_serverviewableitems(Nothing)
        _actions.Add(action_workbook_serverviewableitems)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerViewableItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The next element in a chain is matched against this collection type, not against the
            ' workbook.
            Return ExcelServerViewableItemsType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.serverviewableitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ServerViewableItemsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "serverviewableitems"
        End Get
    End Property

    Class action_workbook_serverviewableitems
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label is "workbook", and the subject and result ids match SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelServerViewableItemsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only wrapped workbooks pass this check, and every other previous result type returns
            ' False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute always reads the property, whatever isSettingValue is.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = (accessor.prev.result.Obj)

            ' Late-bound read. The returned object is wrapped and is not enumerated here.
            Dim res As Object = (obj.ServerViewableItems)

            ' The workbook is replaced as the chain result by a new collection wrapper around res,
            ' so later elements operate on the items and not on the workbook.
            accessor.result = ExcelServerViewableItemsType.Result(res)
            accessor.resolved = True
            ' The value returned is the same wrapper now stored on the accessor.
            Return accessor.result
        End Function
    End Class
End Class
