' Maps a parameterless msoWarpFormat9 reference on the warp-format type to the integer 8. Its
' subject is the result type of MsoWarpFormatResolver. In this document the chain of type ids
' therefore runs from Office, to MsoWarpFormat, to this constant, which yields 8.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat9Resolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' OfficeMsoWarpFormatType.Id is both the result type of MsoWarpFormatResolver and the
            ' subject type here.
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The integer 8 is the resolved value and does not depend on scope or context.
            Dim r As Result = IntegerType.Result(8)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Compiled)
        Me._actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoWarpFormat9"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This id extends office.msowarpformat, the Id of MsoWarpFormatResolver.
            Return "office.msowarpformat.msowarpformat9"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' This is the shared constant image key, not a per-type one.
            Return "constant"
        End Get
    End Property

End Class
