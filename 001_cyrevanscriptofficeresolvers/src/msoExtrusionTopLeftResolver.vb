' Resolves msoExtrusionTopLeft, a member of OfficeMsoPresetExtrusionDirectionType.Id values, to
' the integer 9, the highest direction number in this document. InitializeMetadata adds one
' action_noparam flagged _constant. CanHandle accepts only an access without parameters. Execute
' wraps 9 with IntegerType.Result, stores it on the accessor, sets resolved and returns it.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoExtrusionTopLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoExtrusionTopLeft"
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
            ' The lowercased member name is appended to the MsoPresetExtrusionDirection resolver's
            ' Id.
            Return "office.msopresetextrusiondirection.msoextrusiontopleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses constant rather than a name-specific key, like the other fixed-value resolvers.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetExtrusionDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameter makes the action decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: any accepted access gives IntegerType.Result(9), since Execute reads
            ' neither scope nor context.
            Dim result As Result = IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
