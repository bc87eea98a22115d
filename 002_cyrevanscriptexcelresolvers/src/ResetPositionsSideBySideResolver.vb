' Runs ResetPositionsSideBySide on a windows collection produced by the preceding element. The
' class is exported through MEF as an IElementResolver, and InitializeMetadata registers one
' action bound to the windows type. CanHandle admits only a previous result tagged with that type.
' Execute performs the late-bound call on the collection as a whole, then stores and returns an
' empty result with the accessor marked resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ResetPositionsSideBySideResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ResetPositionsSideBySide"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the windows collection type; a previous result tagged with any other
            ' type id is rejected.
            Return ExcelWindowsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.resetpositionssidebyside"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "resetpositionssidebyside"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_windows_resetpositionssidebyside = New action_windows_resetpositionssidebyside(0)
        _actions.Add(action_windows_resetpositionssidebyside)
    End Sub
    Public Class action_windows_resetpositionssidebyside
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("windows", attributes, ExcelWindowsType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The collection object is used directly; no loop over individual windows happens
            ' here.
            Dim windows As Object = accessor.prev.result.Obj
            windows.ResetPositionsSideBySide()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
