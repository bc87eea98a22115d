' Yields the Office theme object of an Excel workbook through a script element named Theme. Its
' single action, registered in InitializeMetadata, accepts a previous result whose type id is
' ExcelWorkbookType.Id. It wraps the workbook's Theme as an OfficeOfficeThemeType result; the
' cyrevan.script.office import supplies that result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.common

<Export(GetType(IElementResolver))>
Public Class ThemeResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_workbook_theme(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Theme"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeOfficeThemeType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.theme"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "theme"
        End Get
    End Property

    Public Class action_workbook_theme
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook",
                        attributes,
                        ExcelWorkbookType.Id, OfficeOfficeThemeType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the step before this one produced a workbook, judged by the type id of
        ''' its result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Execute never consults isSettingValue, so an attempted assignment is handled as a read.
        ''' It returns the theme result and marks the step resolved, leaving the workbook's theme
        ''' unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim workbook = accessor.prev.result.Obj
            Dim theme = workbook.Theme
            accessor.result = (OfficeOfficeThemeType.Result(theme))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
