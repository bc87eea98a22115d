' Resolves msoCameraPerspectiveRelaxed on a value typed OfficeMsoPresetCameraType.Id to the
' integer 61. One action_noparam, registered with the _constant attribute, does the work. Its
' CanHandle requires zero parameters, and its Execute builds the result through IntegerType.Result
' and marks the accessor resolved. Of Execute's arguments, only the accessor is touched, so the
' answer does not depend on scope or context.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoCameraPerspectiveRelaxedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoCameraPerspectiveRelaxed"
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresetcamera.msocameraperspectiverelaxed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the image key constant with the other fixed-value resolvers rather than using
            ' a key of its own.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject OfficeMsoPresetCameraType.Id and the result IntegerType.Id mirror
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 61 differs from the 62 returned by the RelaxedModerately sibling, although both have
            ' the same subject type.
            Dim result As Result = IntegerType.Result(61)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
