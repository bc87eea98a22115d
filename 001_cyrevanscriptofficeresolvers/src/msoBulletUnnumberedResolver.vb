' Exports msoBulletUnnumbered through MEF as a constant member of MsoBulletType that resolves to
' an integer. InitializeMetadata registers one action_noparam flagged EnumConstant. That action
' admits only accessors without parameters. Execute obtains a fixed integer Result from
' IntegerType.Result, assigns it to the accessor, sets resolved and returns it. The Id is the
' lowercased constant name joined by a dot to office.msobullettype, the prefix the other bullet
' constants also use.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBulletUnnumberedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' EnumConstant here; MsoBulletTypeResolver passes None for its own action.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBulletUnnumbered"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' IntegerType.Id as result type makes this member a plain number rather than a bullet
            ' type value.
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
            Return "office.msobullettype.msobulletunnumbered"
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
            ' Subject and result ids duplicate SubjectTypeIds and ResultTypeIds and must change
            ' together with them.
            MyBase.New("noparam", attributes, OfficeMsoBulletTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is 1. The accessor is left resolved with that Result, which is also
            ' returned.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
