' Resolves Pages on a page-setup result and yields a pages result for the next step of the chain.
' Its single action accepts only a previous result typed ExcelPageSetupType. It reads Pages from
' the wrapped object and stores it on the accessor, wrapped by ExcelPagesType.Result. The class
' derives from AbstractExcelCollectionResolver rather than AbstractExcelResolver and is exported
' through MEF as an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PagesResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Registers one action, matching the single page-setup id returned by SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pagesetup_pages = New action_pagesetup_pages(ResolverActionAttributes.None)
        _actions.Add(action_pagesetup_pages)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Pages"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPagesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pages"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pages"
        End Get
    End Property

    '====================== action_pagesetup_pages ==========================

    Class action_pagesetup_pages
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids here are the same ones SubjectTypeIds and ResultTypeIds
            ' report for the resolver.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelPagesType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any previous result not typed as a page setup is rejected, so Execute can read Pages
            ' without checking the type again.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.Pages
            ' Replaces the accessor's result with the wrapped pages value and marks it resolved,
            ' so the chain continues from the pages result.
            accessor.result = ExcelPagesType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
