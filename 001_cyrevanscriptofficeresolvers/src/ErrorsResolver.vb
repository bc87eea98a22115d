Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ErrorsResolver
    Inherits AbstractOfficeResolver

    Public Class action_customxmlpart_errors
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the custom XML part type id passes; any other previous result leaves this
            ' action unused.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' Errors is looked up on an Object at run time; if the underlying object has no such
            ' member the call throws here and nothing is resolved.
            Dim [errors] = obj.Errors
            ' The raw collection is wrapped as is, with no copying or checking.
            accessor.result = OfficeCustomXMLValidationErrorsType.Result([errors])
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, OfficeCustomXMLValidationErrorsType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_customxmlpart_errors
        ' The single action is added with 0 as its attributes; its subject and result ids mirror
        ' SubjectTypeIds and ResultTypeIds below.
        action = New action_customxmlpart_errors(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Errors"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLValidationErrorsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shared id returned again through TypeId, so the class and its instances report the
            ' same identifier.
            Return "office.errors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return _imageKeys
        End Get
    End Property
    Private Const _imageKeys As String = "errors"

End Class
