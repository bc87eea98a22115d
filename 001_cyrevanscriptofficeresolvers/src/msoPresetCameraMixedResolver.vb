' Resolves msoPresetCameraMixed, a member of values typed OfficeMsoPresetCameraType.Id, to the
' integer -2. InitializeMetadata registers one action_noparam flagged _constant. CanHandle admits
' only parameterless access. Execute wraps -2 with IntegerType.Result, stores it on the accessor,
' sets resolved and returns it. msoPresetExtrusionDirectionMixed returns the same -2 under the
' other subject type.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoPresetCameraMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoPresetCameraMixed"
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This is a member of the MsoPresetCamera type, not of OfficeType directly.
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresetcamera.msopresetcameramixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids match SubjectTypeIds and ResultTypeIds, in that order.
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This is the only negative value among the camera members here; the others are 50, 61
            ' and 62.
            Dim result As Result = IntegerType.Result(-2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
