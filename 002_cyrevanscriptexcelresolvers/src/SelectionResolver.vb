' Resolves a "Selection" element that reads the current selection from either an application
' object or a window object in a script. The class is exported through MEF as an IElementResolver
' and registers two actions in InitializeMetadata, one for each subject type. Each action claims a
' step only when the previous result carries its own type id. It then reads Selection from that
' object and wraps it as a generic object result. Neither action checks accessor.isSettingValue,
' so both handle only reading.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SelectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registration sets the order of _actions; because the two CanHandle checks test different
        ' type ids, at most one of them accepts any given step.
        Dim action_application_selection As New action_application_selection(ResolverActionAttributes.None)
        _actions.Add(action_application_selection)
        Dim action_window_selection As New action_window_selection(ResolverActionAttributes.None)
        _actions.Add(action_window_selection)
    End Sub
#Region "Metadata"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Selection"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' SubjectTypeIds is a comma-separated list; here it names the application type id
            ' followed by the window type id, matching the two registered actions.
            Return ExcelApplicationType.Id + "," + ExcelWindowType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the generic object type, matching the ObjectType.Result wrapping
            ' that both actions apply.
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.selection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "selection"
        End Get
    End Property

    Public Class action_application_selection
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Matches only when the previous step produced an application-typed result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim application = accessor.prev.result.Obj
            Dim [ret] = application.Selection
            ' The selection is wrapped as a generic object result and marked resolved; any value
            ' the accessor carries for assignment is ignored.
            accessor.result = ObjectType.Result([ret])
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Public Class action_window_selection
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Makes the same test as the application action but against the window type id, so a
        ''' window result is routed here instead.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim window = accessor.prev.result.Obj
            ' Reads Selection from the window object produced by the previous step, with the same
            ' wrapping as the application action.
            Dim [ret] = window.Selection
            accessor.result = ObjectType.Result([ret])
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#End Region
End Class
