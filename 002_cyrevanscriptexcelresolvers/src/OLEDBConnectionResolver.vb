' Lets a script step from an Excel workbook connection to its OLE DB connection object. The
' resolver declares workbook connections as its only subject and OLE DB connections as its result.
' InitializeMetadata registers the single action that performs this step. That action's CanHandle
' checks the previous result's type id, and Execute reads the OLEDBConnection member late-bound
' and wraps it as an OLE DB connection result. That result type is one of the subjects the OLAP
' resolver accepts, so the two elements can be chained.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class OLEDBConnectionResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLEDBConnection"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            ' Only one subject id is appended, so the string is just the workbook connection id
            ' with no separator.
            id += ExcelWorkbookConnectionType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelOLEDBConnectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oledbconnection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oledbconnection"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'workbookconnection-(oledbconnection)
        Dim action_workbookconnection_oledbconnection As New action_workbookconnection_oledbconnection(ResolverActionAttributes.None)

        _actions.Add(action_workbookconnection_oledbconnection)

    End Sub

#Region "RESOLVER ACTIONS"

    'workbookconnection-(oledbconnection)
    Public Class action_workbookconnection_oledbconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, the subject type id it applies to and
            ' the result type id it yields, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, ExcelOLEDBConnectionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj

            ' Late-bound read on an Object, resolved at run time against whatever the workbook
            ' connection object exposes.
            Dim ret As Object = prevObj.OLEDBConnection

            ' The value is wrapped with no null check, so whatever the connection returns becomes
            ' the typed result for the next element.
            accessor.result = ExcelOLEDBConnectionType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

#End Region

End Class
