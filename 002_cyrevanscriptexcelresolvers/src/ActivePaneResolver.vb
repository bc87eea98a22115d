' Resolves a step named ActivePane on a window result. It reads that window's ActivePane member
' and tags the result with the pane type id. The class is exported through MEF as an
' IElementResolver. Its single action is registered in InitializeMetadata, and that action accepts
' the step only when the previous result carries the window type id. The window type id is what
' ActiveWindowResolver produces.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActivePaneResolver
    Inherits AbstractExcelResolver

    Public Class action_window_activepane
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These subject and result ids must agree with SubjectTypeIds and ResultTypeIds below.
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelPaneType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test is an exact comparison of type id strings; a result tagged with any other
            ' id is refused.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActivePane
            accessor.result = ExcelPaneType.Result(obj)
            ' Execute has no setter branch, so the step always reads, and the accessor ends
            ' resolved with the pane result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_window_activepane(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActivePane"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPaneType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activepane"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activepane"
        End Get
    End Property
End Class
