' Provides a read-only script element that returns the Container of an Excel workbook. The class
' is exported through MEF as an IElementResolver and registers a single nested action. That action
' accepts only a previous result typed as an Excel workbook. Execute then calls Container on the
' underlying object through late binding and wraps the value as a generic object result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ContainerResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_workbook_container(0)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Container"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.container"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "container"
        End Get
    End Property

    Class action_workbook_container
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only an exact workbook type id passes; every other subject returns False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Execute has no isSettingValue branch, so an assignment in a script still performs
            ' this read and leaves the workbook's Container unchanged.
            Dim subj As Object = accessor.prev.result.Obj
            ' Obj is declared as Object, so this call is late-bound and a missing member fails
            ' only at run time.
            Dim result = subj.Container()
            ' Wrapped under ObjectType.Id, matching ResultTypeIds, because no Excel-specific type
            ' is claimed for the container.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
