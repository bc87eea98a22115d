' Resolves msoExtrusionBottom on a value typed OfficeMsoPresetExtrusionDirectionType.Id to the
' integer 2. A single action_noparam, added in InitializeMetadata with the _constant attribute,
' performs the lookup. CanHandle checks that the access has no parameters, and Execute places
' IntegerType.Result(2) on the accessor. Execute reads none of its inputs except the accessor it
' writes to, so each call builds its result from the literal alone.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoExtrusionBottomResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoExtrusionBottom"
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
            Return "office.msopresetextrusiondirection.msoextrusionbottom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Returns the shared key constant, unlike the parent type resolver, whose key is
            ' msopresetextrusiondirection.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetExtrusionDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An access with parameters is refused, since Execute has no code to read them.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The result is stored on accessor.result and flagged resolved before the method
            ' returns, so the accessor reflects the outcome even if the return value is ignored.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
