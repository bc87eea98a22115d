' Exports msoBulletMixed to MEF as an integer constant whose subject type is
' OfficeMsoBulletTypeType.Id. InitializeMetadata registers a single action_noparam flagged
' EnumConstant. That action's CanHandle accepts an accessor only when it has no parameters.
' Execute passes a fixed negative number to IntegerType.Result, writes the Result to the accessor,
' sets resolved and returns it. The Id nests the lowercased constant name under
' office.msobullettype, the prefix shared by the other four bullet constants.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBulletMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' EnumConstant here, versus None in MsoBulletTypeResolver.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBulletMixed"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The member evaluates to an integer, not to an MsoBulletType value.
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
            Return "office.msobullettype.msobulletmixed"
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
            ' Subject and result ids mirror the outer SubjectTypeIds and ResultTypeIds and must
            ' stay in step with them.
            MyBase.New("noparam", attributes, OfficeMsoBulletTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is -2, the only negative among the bullet constants shown. It goes
            ' to IntegerType.Result unchanged.
            Dim res As Result = IntegerType.Result(-2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
