' Resolves msoScaleFromMiddle, used without arguments on a subject of the MsoScaleFrom type, to
' the integer 1. That type comes from MsoScaleFromResolver, so this constant is reached as one of
' its members. The class is exported through MEF as an IElementResolver. InitializeMetadata
' registers one action; CanHandle accepts only accessors without parameters, and Execute then
' fills in the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoScaleFromMiddleResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoScaleFromMiddle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScaleFromType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Built from the parent type id, a dot, and this name in lowercase.
            Return "office.msoscalefrom.msoscalefrommiddle"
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
            MyBase.New("noparam", attributes, OfficeMsoScaleFromType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameters make this action decline.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 1, between msoScaleFromTopLeft at 0 and msoScaleFromBottomRight at 2.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
