' Exports msoBulletNumbered through MEF as an IElementResolver constant whose subject type is
' OfficeMsoBulletTypeType.Id and whose result is an integer. InitializeMetadata registers one
' action_noparam with EnumConstant. That action accepts only parameterless accessors. Execute
' turns a fixed number into a Result with IntegerType.Result, places it on the accessor, sets
' resolved and returns it. The Id adds the lowercased constant name after office.msobullettype.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBulletNumberedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' EnumConstant is passed, not the None used by MsoBulletTypeResolver.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBulletNumbered"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is IntegerType.Id, so the constant behaves as a plain number once
            ' resolved.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoBulletTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobullettype.msobulletnumbered"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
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
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Order is subject then result, the same pair returned by SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoBulletTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always produces integer 2; no input other than accessor is used, and accessor only
            ' receives the value.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
