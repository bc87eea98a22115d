' Exposes CompareSideBySideWith as a method call on a windows collection that returns a Boolean.
' InitializeMetadata registers one action and attaches a single WindowName parameter to it.
' CanHandle accepts only a previous result with the windows type id. Execute parses that parameter
' and calls CompareSideBySideWith on the collection, wrapping the return value as a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CompareSideBySideWithResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_windows = New action_windows_comparesidebysidewith(ResolverActionAttributes.None)
        ' WindowName is typed as a generic object and is the only parameter, so Execute reads
        ' accessor.param1 alone.
        Dim action_windows_param1 = New ElementResolverParameter("WindowName", ObjectType.Id, False)
        action_windows.Add(action_windows_param1)
        _actions.Add(action_windows)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CompareSideBySideWith"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared Overloads ReadOnly Property Id As String
        Get
            Return "excel.comparesidebysidewith"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "comparesidebysidewith"
        End Get
    End Property

    Public Class action_windows_comparesidebysidewith
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("windows", attributes, ExcelWindowsType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Call path only: isSettingValue is never checked, so every invocation performs the
        ''' comparison call.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim windows = accessor.prev.result.Obj
            ' The raw accessor parameter is converted by ScriptUtils.ParseAccessorParam before it
            ' is passed as the window name.
            Dim windowname = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim val = windows.CompareSideBySideWith(windowname)
            ' The call's return is wrapped as a Boolean result, matching ResultTypeIds and the
            ' result type given in the constructor.
            accessor.result = BooleanType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
