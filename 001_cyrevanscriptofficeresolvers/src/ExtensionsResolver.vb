Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ExtensionsResolver
    Inherits AbstractOfficeResolver

    Public Class action_filedialogfilter_extensions
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a file dialog filter result is accepted.
            If accessor.prev.result.TypeId = OfficeFileDialogFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' Extensions is resolved at run time on the Object; a subject without it throws here.
            Dim extensions = obj.Extensions
            ' CStr forces the late-bound value to String so it matches the StringType result id
            ' declared in the constructor and ResultTypeIds.
            accessor.result = StringType.Result(CStr(extensions))
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filedialogfilter", attributes, OfficeFileDialogFilterType.Id, StringType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_filedialogfilter_extensions
        action = New action_filedialogfilter_extensions(0)
        ' Registered with 0 as its attributes value.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Extensions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFileDialogFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shared id, returned again by TypeId.
            Return "office.extensions"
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
    Private Const _imageKeys As String = "extensions"

End Class
