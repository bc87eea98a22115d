' Resolves MsoPresetExtrusionDirection on a subject of OfficeType.Id to a value typed
' OfficeMsoPresetExtrusionDirectionType.Id. InitializeMetadata adds a single action_noparam
' flagged _none. Its CanHandle accepts an access only when the access has no parameters, and its
' Execute records a typed Result on the accessor. The msoExtrusion resolvers and
' msoPresetExtrusionDirectionMixed in this document take that type id as their subject.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class MsoPresetExtrusionDirectionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._none)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "MsoPresetExtrusionDirection"
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPresetExtrusionDirectionType.Id
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The member resolvers' Ids extend this string with their lowercased names, for
            ' example office.msopresetextrusiondirection.msoextrusiontop.
            Return "office.msopresetextrusiondirection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msopresetextrusiondirection"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetExtrusionDirectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any call with arguments fails this check, so a parameterised use of the name finds
            ' no action in this resolver.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As New Result
            result.TypeId = OfficeMsoPresetExtrusionDirectionType.Id
            accessor.result = result
            ' Flagging resolved beside result marks the access as handled; the object returned is
            ' the one just stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
