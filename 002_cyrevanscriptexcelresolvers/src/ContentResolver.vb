' Provides a read-only script element that returns the Content of an Excel action object as a
' string. MEF exports the resolver as an IElementResolver, and its single nested action is
' registered in InitializeMetadata. When the previous chain result carries the Excel action type
' id, Execute reads Content through late binding. The value is returned wrapped as a string
' result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ContentResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_action_content(0)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Content"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelActionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.content"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "content"
        End Get
    End Property

    Class action_action_content
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("action", attributes, ExcelActionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Any subject whose result type id differs from ExcelActionType.Id is rejected here.
            If accessor.prev.result.TypeId = ExcelActionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' There is no setter branch, so a script assignment to this element reads Content
            ' instead of changing it.
            Dim subj As Object = accessor.prev.result.Obj
            Dim result = subj.Content()
            ' StringType.Result wraps the raw late-bound value, so the next element in the chain
            ' is matched against the string type.
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
