' Reads the DocumentLibraryName of a workflow template object and gives it to scripts as a string.
' The class is exported through MEF as an IElementResolver, and its metadata properties name a
' workflow template subject and a string result. InitializeMetadata adds one nested action.
' CanHandle compares the previous step's result type with the workflow template id, and Execute
' reads the property late-bound, wraps it and marks the shared accessor resolved. Execute never
' looks at isSettingValue, so this property can only be read.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class DocumentLibraryNameResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.documentlibraryname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return DocumentLibraryNameResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "documentlibraryname"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The single action is keyed "workflowtemplate", and its input and output type ids repeat
        ' SubjectTypeIds and ResultTypeIds.
        Dim actionworkflowtemplate As New action_workflowtemplate_documentlibraryname(0)
        Me._actions.Add(actionworkflowtemplate)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DocumentLibraryName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeWorkflowTemplateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Class action_workflowtemplate_documentlibraryname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Relies on accessor.prev.result already holding the value the earlier step produced.
            If accessor.prev.result.TypeId = OfficeWorkflowTemplateType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim targetObj As Object = accessor.prev.result.Obj
            ' The member is looked up at run time on the underlying object. A missing member
            ' raises an exception instead of returning a value.
            Dim result As Object = targetObj.DocumentLibraryName
            ' If the late-bound value is Nothing, CType passes it through as Nothing rather than
            ' an empty string, and StringType.Result receives that.
            accessor.result = StringType.Result(CType(result, String))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
