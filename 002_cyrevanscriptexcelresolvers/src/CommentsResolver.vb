' Exposes Comments, which turns a worksheet element into its comments collection. Unlike the
' single-value resolvers it derives from AbstractExcelCollectionResolver. It registers one action
' whose CanHandle accepts only a previous result with the worksheet type id. Execute reads the
' Comments member of that result's Obj and wraps it as an ExcelCommentsType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CommentsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheet = New action_worksheet_comments(ResolverActionAttributes.None)
        _actions.Add(action_worksheet)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Comments"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCommentsType.Id
        End Get
    End Property
    Public Shared Overloads ReadOnly Property Id As String
        Get
            Return "excel.comments"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "comments"
        End Get
    End Property

    ''' <summary>
    ''' The only action of this resolver, so Comments on any subject other than a worksheet is
    ''' rejected by CanHandle.
    ''' </summary>
    Public Class action_worksheet_comments
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelCommentsType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no setting branch. The collection is only read, and isSettingValue is ignored,
        ''' so an assignment behaves like a read.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim worksheet = accessor.prev.result.Obj
            Dim val = worksheet.Comments
            accessor.result = ExcelCommentsType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
