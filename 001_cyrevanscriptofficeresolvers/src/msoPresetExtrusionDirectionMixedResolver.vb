' Resolves msoPresetExtrusionDirectionMixed on values typed
' OfficeMsoPresetExtrusionDirectionType.Id to the integer -2. A single action_noparam, added by
' InitializeMetadata with _constant, handles it. CanHandle checks Has0Params, and Execute places
' IntegerType.Result(-2) on the accessor, marks it resolved and returns it. Unlike the extrusion
' direction values 1 to 9, this one is negative, and it equals the value of msoPresetCameraMixed.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoPresetExtrusionDirectionMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoPresetExtrusionDirectionMixed"
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetExtrusionDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent Id office.msopresetextrusiondirection followed by the lowercased member
            ' name.
            Return "office.msopresetextrusiondirection.msopresetextrusiondirectionmixed"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetExtrusionDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameter makes CanHandle return False, so this action never accepts arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(-2)
            accessor.result = result
            ' Setting resolved after result marks the accessor as answered, and the return hands
            ' back that same object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
