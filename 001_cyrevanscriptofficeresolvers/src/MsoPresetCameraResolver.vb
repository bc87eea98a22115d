' Resolves MsoPresetCamera on a subject of OfficeType.Id to a value typed
' OfficeMsoPresetCameraType.Id. InitializeMetadata registers one nested action_noparam. Its
' CanHandle admits only parameterless access, and its Execute stores a new typed Result on the
' accessor. The constant resolvers in this document whose subject is OfficeMsoPresetCameraType.Id
' hang their members off that value.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute offers the class under the IElementResolver contract, so a composition
''' container can find it without a direct reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class MsoPresetCameraResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._none)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "MsoPresetCamera"
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresetcamera"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msopresetcamera"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id comes before the result id here, in the same order as SubjectTypeIds
            ' and ResultTypeIds above, so a change to one pair should be made to both.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetCameraType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As New Result
            ' Only the type id is set, so the result carries a type but no value.
            result.TypeId = OfficeMsoPresetCameraType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
