' Reads or sets the top margin of a page-setup object as a Double. One action is registered for
' the page-setup type id, and CanHandle admits only that id. Execute branches on isSettingValue. A
' write takes the numeric value directly and returns the page-setup subject. A read wraps the
' current margin in a Double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' TopMargin Resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class TopMarginResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' common actions ----------------------------------
        ' PageSetup as subject
        Dim apagesetup_topmargin As New action_pagesetup_topmargin(ResolverActionAttributes.None)
        _actions.Add(apagesetup_topmargin)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TopMargin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This id describes the read result only; a write returns the page-setup subject,
            ' which carries the page-setup type id instead.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.topmargin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "topmargin"
        End Get
    End Property

    Public Class action_pagesetup_topmargin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is read through DoubleVal with no quote stripping, unlike the
                ' string-valued resolvers. A setting of 36 goes to the property as 36.0,
                ' unchanged.
                Dim value As Double = accessor.value.DoubleVal

                Dim subject = accessor.prev.result.Obj
                subject.TopMargin = value

                ' The page-setup subject, not the margin, becomes the result, so further members
                ' in the chain act on the same page setup.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.TopMargin
                ' A read returns the margin as a Double result, matching the DoubleType id
                ' declared for this resolver.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return (accessor.result)
        End Function
    End Class
End Class
