' Exports a read-only constant resolver that resolves a parameterless access on an
' OfficeMsoBalloonTypeType.Id subject to the integer 1. InitializeMetadata adds a single Readonly
' action_noparam. CanHandle admits the access only when accessor.Has0Params, and Execute writes
' the integer Result to the accessor and flags it resolved. The subject type is what
' MsoBalloonTypeResolver yields for an Office value, so a lookup goes from Office to the balloon
' type element and then to this constant.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoBalloonTypeBulletsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonTypeBullets"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is office.msoballoontype followed by the lowercase Name, matching the parent
            ' resolver's Id.
            Return "office.msoballoontype.msoballoontypebullets"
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
            ' The subject id must stay equal to SubjectTypeIds, and the result id equal to
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoBalloonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns True only for Has0Params; otherwise returns False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Among the balloon type constants, Buttons is 0, this one is 1 and Numbers is 2.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
