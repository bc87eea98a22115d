' Gives scripts boolean read and write access to the DisplayGridlines flag on either a window or a
' worksheet view. InitializeMetadata registers a separate action for each subject in the inherited
' _actions list, and SubjectTypeIds advertises both. Each action's CanHandle checks the previous
' result's type id against its own subject id. Execute is identical in both: it writes the
' incoming value to the wrapped object and returns that object, or reads the flag and returns it
' wrapped by BooleanType.Result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF exports this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class DisplayGridlinesResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        'add actions here
        Dim windowAction = New action_window_displaygridlines(ResolverActionAttributes.None)
        ' There is one action per subject type, and each must be added for its subject to be
        ' handled.
        Me._actions.Add(windowAction)
        Dim viewAction = New action_worksheetview_displaygridlines(ResolverActionAttributes.None)
        Me._actions.Add(viewAction)
    End Sub

    Public Class action_window_displaygridlines
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A window result is the only one this action accepts.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value goes through ScriptUtils.UndoubleQuotes before it is stored on the
                ' wrapped window object.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayGridlines = v
                ' The window result is passed on unchanged, so a set yields the window rather than
                ' the boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayGridlines
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_worksheetview_displaygridlines
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetview", attributes, ExcelWorksheetViewType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a worksheet view is accepted.
            If accessor.prev.result.TypeId = ExcelWorksheetViewType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayGridlines = v
                ' A set passes the view result on as this element's result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayGridlines
                ' A get wraps the current flag as a boolean result.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayGridlines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' A comma-joined list of both subject ids, matching the two actions. Adding a subject
            ' means extending both this list and InitializeMetadata.
            Return ExcelWindowType.Id & "," & ExcelWorksheetViewType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displaygridlines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displaygridlines"
        End Get
    End Property
End Class
