' Resolves a step named ActiveWorkbook on an application result. It reads the application's
' ActiveWorkbook member and tags the result with the workbook type id. The class is exported
' through MEF as an IElementResolver, with its one action registered in InitializeMetadata. The
' workbook type id it produces is the one that the workbook action of ActiveSheetResolver checks
' for.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActiveWorkbookResolver
    Inherits AbstractExcelResolver

    Public Class action_application_activeworkbook
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids here must stay consistent with SubjectTypeIds and
            ' ResultTypeIds below.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWorkbookType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An exact match on the previous result's type id is required; any other subject type
            ' makes CanHandle return False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.ActiveWorkbook
            ' Tagging the result as a workbook, and not as a generic object, lets a following
            ' ActiveSheet step choose its workbook action.
            accessor.result = ExcelWorkbookType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_application_activeworkbook(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveWorkbook"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activeworkbook"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activeworkbook"
        End Get
    End Property
End Class
