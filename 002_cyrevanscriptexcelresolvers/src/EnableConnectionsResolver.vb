' Invokes a workbook's EnableConnections method from a script rather than exposing a property. The
' resolver class declares a workbook subject and an empty result type. Its nested action accepts
' the step only when the previous result is a workbook. Execute calls the method unconditionally
' and returns an empty result.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' Made discoverable by MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableConnectionsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action that performs the call is registered here.
        Dim action_workbook_enableconnections As New action_workbook_enableconnections(ResolverActionAttributes.default)
        _actions.Add(action_workbook_enableconnections)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableConnections"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' EmptyType marks that this element yields no value to continue with.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enableconnections"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnableConnectionsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableconnections"
        End Get
    End Property

    Public Class action_workbook_enableconnections
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyword "workbook" with a workbook subject and an empty result.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If
            ' A Nothing return converts to False, so only a workbook result is accepted.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            ' There is no isSettingValue branch, so both reading and assigning take this same
            ' path.
            Dim xo As Object = accessor.prev.result.Obj
            ' A late-bound method call, resolved on the COM object at run time.
            xo.EnableConnections()

            ' The step's result is empty rather than the workbook, so the chain has no object to
            ' continue on.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
