' Resolves msoMenuAnimationNone to the integer 0 when applied without arguments to a subject typed
' OfficeMsoMenuAnimationType. That is the result type MsoMenuAnimationResolver produces in this
' document. InitializeMetadata adds the one Readonly action. CanHandle restricts it to
' argument-free use, and Execute writes the constant onto the accessor and flags it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Exported under IElementResolver so MEF composition can find it alongside the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMenuAnimationNoneResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMenuAnimationNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoMenuAnimationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id extends "office.msomenuanimation", which is the Id string of
            ' MsoMenuAnimationResolver, with the lowercased element name.
            Return "office.msomenuanimation.msomenuanimationnone"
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

#Region "action_0params"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoMenuAnimationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check reads only accessor.Has0Params; False means this action declines the
            ' element.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero is the value here; the sibling menu-animation constants return 1, 2 and 3 for
            ' Random, Unfold and Slide under the same subject type.
            Dim actionResult As Result = IntegerType.Result(0)
            accessor.result = actionResult
            ' The accessor receives the result before resolved is set, and the value returned is
            ' read from accessor.result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
