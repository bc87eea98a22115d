Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' This is member msoMaterialClear. It is the one member whose value does not come from a
''' literal.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMaterialClearResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is flagged WellKnown rather than Cacheable. It is the only action registered
        ' here, so any call it declines has no other handler in this resolver.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.WellKnown)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMaterialClear"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The Id is Name lowercased under the prefix "office.msopresetmaterial.", and TypeId
            ' returns this same string.
            Return "office.msopresetmaterial.msomaterialclear"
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
            ' The subject and result type arguments must stay equal to SubjectTypeIds and
            ' ResultTypeIds above. Nothing derives one from the other, so they are kept in step by
            ' hand.
            MyBase.New("noparam", attributes, OfficeMsoPresetMaterialType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only a bare reference is accepted. A reference with any arguments returns False
            ' here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Unlike the other members, the value comes from the OfficeMsoPresetMaterial
            ' enumeration. A change to that enumeration member changes what scripts read for
            ' this name.
            Dim result As Result = cyrevan.script.common.IntegerType.Result(OfficeMsoPresetMaterial.MsoMaterialClear)
            ' The result is set before resolved is flagged, and the accessor's own field is
            ' returned, so the caller and the accessor see the same Result.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
