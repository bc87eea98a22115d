' Resolves a step named ActiveWindow on an application result. It reads the application's
' ActiveWindow member and tags the result with the window type id. The class is exported through
' MEF as an IElementResolver, with one action registered in InitializeMetadata. Its output feeds
' other resolvers in this set whose actions accept window results, namely ActivePane, ActiveSheet
' and ActiveSheetView.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActiveWindowResolver
    Inherits AbstractExcelResolver

    Public Class action_application_activewindow
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The window type given as the result id is what lets later window-based steps accept
            ' this step's output.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWindowType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged with the application type id passes; everything else
            ' is declined.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActiveWindow
            ' Tagging with ExcelWindowType, and not with a generic object type, is what the window
            ' actions' CanHandle checks compare against.
            accessor.result = ExcelWindowType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_application_activewindow(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveWindow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activewindow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activewindow"
        End Get
    End Property
End Class
