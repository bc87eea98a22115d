' Resolves msoEditingSmooth, used with no parameters on an OfficeMsoEditingTypeType subject, to
' the fixed integer 2. The class is exported through MEF as an IElementResolver.
' InitializeMetadata adds one Constant-flagged action_noparam to the inherited _actions list. The
' action's Execute sets the accessor's result and its resolved flag before returning that result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEditingSmooth Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEditingSmoothResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEditingSmooth"

    Private Const _Id As String = "office.msoeditingtype.msoeditingsmooth"

#Region "ctors"
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Metadata"

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_noparam

        a = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoEditingTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return _Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "Local class action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed to the base constructor mirror SubjectTypeIds and ResultTypeIds;
            ' keeping them equal keeps the action consistent with its resolver.
            MyBase.New("noparam", attributes, OfficeMsoEditingTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only accepted shape; with any parameter present, CanHandle
            ' gives False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer 2 is returned for every call, whatever the scope or context. The result
            ' goes onto the accessor, which is marked resolved, and is returned as well.
            Dim r As Result = IntegerType.Result(2)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
