' Resolves msoMenuAnimationRandom as the integer 1 on a subject typed OfficeMsoMenuAnimationType,
' the type MsoMenuAnimationResolver yields. A single Readonly action, added in InitializeMetadata,
' handles the element only when it has no parameters. Execute places the fixed IntegerType result
' on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' This MEF Export is what exposes the class to importers of IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMenuAnimationRandomResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMenuAnimationRandom"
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
            ' Shares the "office.msomenuanimation." prefix with the None, Slide and Unfold
            ' resolvers.
            Return "office.msomenuanimation.msomenuanimationrandom"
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
            ' Example: msoMenuAnimationRandom with no arguments gives Has0Params True and returns
            ' True; when Has0Params is False, it returns False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The 1 is a fixed code value, distinct from None's 0, Unfold's 2 and Slide's 3 under
            ' this subject type.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            ' result is written before resolved becomes True; the method returns accessor.result
            ' read back after both writes.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
