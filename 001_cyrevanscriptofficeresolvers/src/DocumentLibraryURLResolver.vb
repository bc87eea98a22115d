' Reads the DocumentLibraryURL of a workflow template object and returns it to scripts as a
' string. The class is exported through MEF as an IElementResolver. Its type-id properties give a
' workflow template subject and a string result, and InitializeMetadata registers one nested
' action. When the previous step produced a workflow template, the action reads the property
' late-bound, wraps it in a string result and flags the accessor resolved. No branch tests
' isSettingValue, so this property can only be read.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class DocumentLibraryURLResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.documentlibraryurl"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return DocumentLibraryURLResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "documentlibraryurl"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, keyed "workflowtemplate", with the same input and output
        ' type ids that the resolver advertises.
        Dim actionworkflowtemplate As New action_workflowtemplate_documentlibraryurl(0)
        Me._actions.Add(actionworkflowtemplate)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DocumentLibraryURL"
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

    Public Class action_workflowtemplate_documentlibraryurl
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the TypeId string of the previous result. Any earlier step
            ' whose result carries this id is accepted.
            If accessor.prev.result.TypeId = OfficeWorkflowTemplateType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim targetObj As Object = accessor.prev.result.Obj
            ' This is a run-time member lookup on Object. The call throws if the underlying object
            ' does not expose DocumentLibraryURL.
            Dim result As Object = targetObj.DocumentLibraryURL
            ' CType converts the late-bound value to String. A Nothing value stays Nothing rather
            ' than becoming an empty string.
            accessor.result = StringType.Result(CType(result, String))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
