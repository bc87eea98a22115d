' Exports a read-only constant resolver that resolves a parameterless access on an
' OfficeMsoBarPositionType.Id subject to the integer 6. InitializeMetadata adds a single Readonly
' action_noparam. CanHandle admits the access only when accessor.Has0Params. Execute assigns the
' integer Result to the accessor and flags it resolved. The subject type comes from
' MsoBarPositionResolver, so this constant is the last step after an Office value has been
' resolved to the bar position type.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoBarMenuBarResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBarMenuBar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBarPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is office.msobarposition extended by the lowercase Name.
            Return "office.msobarposition.msobarmenubar"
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
            ' The base call takes the subject id first and the result id second, matching
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoBarPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The If/Else returns exactly Has0Params.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 6 is the highest value among the bar position constants in this document, which run
            ' from 0 to 6.
            Dim res As Result = IntegerType.Result(6)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
