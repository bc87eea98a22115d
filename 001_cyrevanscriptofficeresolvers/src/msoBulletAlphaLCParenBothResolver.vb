' Defines the script constant msoBulletAlphaLCParenBoth, which is looked up on a subject of
' OfficeMsoNumberedBulletStyleType and evaluates to the integer 8. It follows the same pattern as
' the other constant resolvers here: a MEF-exported IElementResolver whose InitializeMetadata adds
' one parameterless action flagged IsConstant, and whose Execute wraps a literal in an IntegerType
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class msoBulletAlphaLCParenBothResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' IsConstant marks the action as a constant, matching the constant image key below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.IsConstant)
        Me._actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBulletAlphaLCParenBoth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoNumberedBulletStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Formed as office.msonumberedbulletstyle. followed by the lowercased Name, and TypeId returns
    ''' it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msonumberedbulletstyle.msobulletalphalcparenboth"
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

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)
        End Sub


        ''' <summary>
        ''' Any parameter on the access makes this return False, so only a bare reference resolves.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' IntegerType.Result(8) wraps the literal, while its siblings on the same subject use 9,
        ''' 0, 10 and 11.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome As Result = IntegerType.Result(8)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
