' Exposes msoWarpFormat12 as an integer constant on subjects typed OfficeMsoWarpFormatType. Access
' without arguments makes the one action produce the integer 11, store it on the accessor and
' return it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoWarpFormat12Resolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Member is the attribute passed here, like the other warp-format constants.
        Dim action As New action_noparam(ResolverActionAttributes.Member)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat12"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Ties this constant to the warp-format subject type shared with msoWarpFormat10 and
            ' msoWarpFormat11.
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' The lowercase dotted Id sits under office.msowarpformat; TypeId hands it back.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msowarpformat.msowarpformat12"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids are given in the same order as in every other constant
            ' resolver.
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action handles only the bare name, with no parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 11 is the highest of the three warp values shown, keeping the offset of one below
            ' the number in the name.
            Dim res As Result = IntegerType.Result(11)
            ' The same Result is kept on the accessor, flagged resolved and returned to the
            ' caller.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
