' Resolves msoCameraPerspectiveRelaxedModerately, a member of values typed
' OfficeMsoPresetCameraType.Id, to the integer 62. InitializeMetadata registers a single
' action_noparam marked _constant. CanHandle admits only parameterless access, and Execute wraps
' the number with IntegerType.Result and stores it on the accessor. Execute never reads the scope,
' context or resolver arguments, so every accepted access yields a result built from the same
' literal.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoCameraPerspectiveRelaxedModeratelyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' _constant sets this fixed-number member apart from the two type-producing resolvers,
        ' which pass _none.
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoCameraPerspectiveRelaxedModerately"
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
            ' Built from the MsoPresetCamera resolver's Id followed by the lowercased member name.
            Return "office.msopresetcamera.msocameraperspectiverelaxedmoderately"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a parameterless access passes CanHandle and ends here with
            ' IntegerType.Result(62).
            Dim result As Result = IntegerType.Result(62)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
