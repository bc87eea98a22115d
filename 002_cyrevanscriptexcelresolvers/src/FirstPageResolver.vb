' Gives scripts access to a page-setup object's FirstPage, exported via MEF as an
' IElementResolver. The one action registered in InitializeMetadata accepts an accessor only when
' the previous result carries the page-setup type id. It fetches FirstPage by late binding and
' wraps it as a page-type result, so later steps can resolve against that page object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FirstPageResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_pagesetup_firstpage
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, Excel.ExcelPageSetupType.Id, Excel.ExcelPageType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = Excel.ExcelPageSetupType.Id Then Return True
            Return False
        End Function
        ''' <summary>
        ''' There is no isSettingValue branch, so an assignment to this element takes the same path
        ''' as a read and returns the page object without setting anything.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim x As Object = accessor.prev.result.Obj
            Dim _r As Object = x.FirstPage
            ' Tagging the result with the page type id lets a following resolver that checks
            ' prev.result.TypeId, as the ones here do, pick the page object up.
            accessor.result = Excel.ExcelPageType.Result(_r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_pagesetup_firstpage(Nothing)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FirstPage"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return Excel.ExcelPageSetupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ResultTypeIds matches the type passed to the action's base constructor, keeping the
            ' declared result type and the produced result type in step.
            Return Excel.ExcelPageType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.firstpage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "firstpage"
        End Get
    End Property
End Class
