' Resolves a parameterless MsoWarpFormat reference on the Office subject type into a result with
' no value, typed as the warp-format type. The msoWarpFormat constant resolvers in this document
' take that type as their subject. One zero-parameter action, registered in InitializeMetadata,
' does the work, and the properties give the name, type ids and image key used to match and show
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoWarpFormatResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here must match SubjectTypeIds and
            ' ResultTypeIds below.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoWarpFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Any argument makes CanHandle return False.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only TypeId is set, so the result is a typed marker that carries no value.
            Dim r As New Result
            r.TypeId = OfficeMsoWarpFormatType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoWarpFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' This string is the prefix of the constant ids, for example
    ''' office.msowarpformat.msowarpformat9.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msowarpformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msowarpformat"
        End Get
    End Property

End Class
