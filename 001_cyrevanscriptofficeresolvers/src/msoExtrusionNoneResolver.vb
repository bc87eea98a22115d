' Resolves msoExtrusionNone, a member of OfficeMsoPresetExtrusionDirectionType.Id values, to the
' integer 5. InitializeMetadata adds one action_noparam marked _constant. CanHandle admits only
' parameterless access, and Execute returns IntegerType.Result(5) after writing it to the
' accessor. Among the direction resolvers in this document the values run from 1 to 9: this one
' takes 5, and the Mixed resolver takes -2.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoExtrusionNoneResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' _constant is used by every member resolver here; the parent type resolver uses _none.
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoExtrusionNone"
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
            Return "office.msopresetextrusiondirection.msoextrusionnone"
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
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a parameterless access yields 5 and leaves the accessor flagged resolved.
            Dim result As Result = IntegerType.Result(5)
            accessor.result = result
            ' Returning accessor.result rather than the local variable keeps the return value
            ' equal to what was stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
