' Defines msoBarTypeMenuBar, an integer constant under the OfficeMsoBarTypeType subject produced
' by the MsoBarType resolver. Its sole action accepts only parameterless access. In Execute it
' stores IntegerType.Result(1) on the accessor, sets resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Export makes MEF composition pick the resolver up through the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoBarTypeMenuBarResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarTypeMenuBar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoBarTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Built from MsoBarTypeResolver.Id, "office.msobartype", plus the lowercased Name.
            Return "office.msobartype.msobartypemenubar"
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

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_noparam = New action_noparam(128)
        _actions.Add(act)
    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject OfficeMsoBarTypeType and result IntegerType are the same pair declared by
            ' SubjectTypeIds and ResultTypeIds, and the two declarations have to change together.
            MyBase.New("noparam", attributes, OfficeMsoBarTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' 1 sits between msoBarTypeNormal's 0 and msoBarTypePopup's 2, so the three bar-type
            ' constants occupy 0, 1 and 2 without gaps.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
