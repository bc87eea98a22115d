' Resolves the ActiveCell property of an Excel application or window into a range value for the
' script. Two nested actions are registered, one per subject type. Each checks the type id of the
' previous step's result in CanHandle. Execute then reads ActiveCell from that step's object,
' wraps it with ExcelRangeType.Result and marks the accessor resolved. Both actions produce the
' same range type, so the resolver declares a single result id.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' Unlike the other resolvers in this group, this class derives from
''' AbstractExcelCollectionResolver; only its metadata and actions are defined here.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ActiveCellResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Registers the application action first and the window action second, each with attributes
    ''' value 0.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_activecell As New action_application_activecell(0)
        _actions.Add(action_application_activecell)
        Dim action_window_activecell As New action_window_activecell(0)
        _actions.Add(action_window_activecell)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveCell"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined application and window ids, one for each of the two registered actions.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single range id, because both actions wrap their value with ExcelRangeType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.activecell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "activecell"
        End Get
    End Property

    Public Class action_application_activecell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("application", attributes,
                ExcelApplicationType.Id,
                ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result whose type id is the Excel application type.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads ActiveCell as a property rather than calling a method, and wraps the value with
        ''' ExcelRangeType.Result so that later steps receive it as a range result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim application = accessor.prev.result.Obj
            Dim ret = application.ActiveCell
            accessor.result = ExcelRangeType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_window_activecell
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("window", attributes,
                ExcelWindowType.Id,
                ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Works like the application action but starts from a window object; the cell read here is
        ''' again wrapped as a range and marked resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim window = accessor.prev.result.Obj
            Dim ret = window.ActiveCell
            accessor.result = ExcelRangeType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
