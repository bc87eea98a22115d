' Exports a read-only constant resolver: with an OfficeMsoBarPositionType.Id subject and no
' parameters, it resolves to the integer 0. InitializeMetadata registers one action_noparam
' carrying Readonly. CanHandle accepts only when accessor.Has0Params. Execute builds the integer
' Result, stores it, sets accessor.resolved and returns it. The subject type is produced by
' MsoBarPositionResolver, so a lookup passes from an Office value through the bar position element
' to this constant.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoBarLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBarLeft"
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
            ' This Id follows the pattern office.msobarposition plus a dot plus the lowercase
            ' Name.
            Return "office.msobarposition.msobarleft"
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
            ' The result id IntegerType.Id must stay in step with ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoBarPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A zero is still stored as a real Result, and the accessor is marked resolved.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            ' The returned object is the one now held by the accessor.
            Return accessor.result
        End Function
    End Class
End Class
