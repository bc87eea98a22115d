Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Yields a workbook's XML namespaces collection. With no parameters, the action behaves the same
''' for any call shape.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XmlNamespacesResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Adds one action, created with no attributes, to the inherited _actions list; this override
    ''' adds no other action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_workbook_xmlnamespaces(ResolverActionAttributes.None)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XmlNamespaces"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Matches the subject type id that the action passes to its base constructor and
            ' checks in CanHandle.
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXmlNamespacesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared so the id can be read without an instance; TypeId returns this same value.
            Return "excel.xmlnamespaces"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xmlnamespaces"
        End Get
    End Property

    Public Class action_workbook_xmlnamespaces
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the name "workbook" with the workbook subject id and the namespaces result
            ' id, the same pair the resolver reports through SubjectTypeIds and ResultTypeIds.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXmlNamespacesType.Id)
        End Sub

        ''' <summary>
        ''' Precondition: accessor.prev and its result must already be set, since both are read
        ''' before any check.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a workbook result qualifies; every other subject type returns False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Declared as Object, so the XmlNamespaces member read on the next line is bound at
            ' run time rather than checked at compile time.
            Dim item As Object = accessor.prev.result.Obj
            ' The late-bound value is wrapped as it is, with no null check before wrapping.
            Dim r As Object = item.XmlNamespaces
            ' The wrapped value is stored on the accessor and flagged resolved, and the same
            ' object is returned, so callers may read it from either place.
            accessor.result = ExcelXmlNamespacesType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
