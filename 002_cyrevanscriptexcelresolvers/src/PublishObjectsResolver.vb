' Gives scripts a workbook's PublishObjects collection as a typed step result. InitializeMetadata
' registers a single workbook action. When the previous step's result is typed as a workbook, that
' action's CanHandle accepts it. Execute then reads PublishObjects from the workbook object, wraps
' it as an Excel publish-objects result and marks the accessor resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PublishObjectsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' With one subject, this single action backs both SubjectTypeIds and ResultTypeIds below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' @subject: workbook
        ' @result1: PublishObjects
        ' @result2: PublishObjects
        Dim action_workbook_publishobjects As New action_workbook_publishobjects(Nothing)
        Me._actions.Add(action_workbook_publishobjects)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PublishObjects"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPublishObjectsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.publishobjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "publishobjects"
        End Get
    End Property

    Public Class action_workbook_publishobjects
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelPublishObjectsType.Id)
        End Sub

        ''' <summary>
        ''' Only the previous result's TypeId decides; resolver, scope and context are not
        ''' consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The wrapped collection becomes the next step's subject. Its type id is the one the
        ''' publishobjects action in the Publish resolver tests for, so a workbook step followed by
        ''' PublishObjects and then Publish chains through both resolvers.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PublishObjects
            accessor.result = ExcelPublishObjectsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
