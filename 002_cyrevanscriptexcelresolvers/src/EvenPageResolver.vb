' Gives scripts the EvenPage of an Excel page setup object as a page-typed result, through one
' action exported as an IElementResolver. The action runs only when the previous step's result has
' the page setup type id. It reads EvenPage from that object, wraps it with ExcelPageType and
' marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class EvenPageResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_pagesetup_evenpage = New action_pagesetup_evenpage(Nothing)

        ' One subject type means one action, with no parameters.
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EvenPage"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.evenpage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "evenpage"
        End Get
    End Property

    Public Class action_pagesetup_evenpage
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelPageType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Execute never consults isSettingValue, so every call reads EvenPage. The wrapped page is
        ''' stored on the accessor and also returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim excelObj = accessor.prev.result.Obj

            Dim result = excelObj.EvenPage

            accessor.result = ExcelPageType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
