' Maps the name msoBulletAlphaUCParenBoth, when it is asked of an OfficeMsoNumberedBulletStyleType
' subject, to the integer 10. MEF picks the class up through its IElementResolver export. The
' single IsConstant action added in InitializeMetadata does the resolving by writing an
' IntegerType result to the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class msoBulletAlphaUCParenBothResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.IsConstant)
        Me._actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBulletAlphaUCParenBoth"
        End Get
    End Property

    ''' <summary>
    ''' ResultTypeIds and the action's result type id are both IntegerType.Id, which keeps the
    ''' resolver and its action in agreement.
    ''' </summary>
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
    ''' The uppercase UC in Name becomes uc here, since the Id is fully lowercase.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msonumberedbulletstyle.msobulletalphaucparenboth"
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
        ''' Declines any access that supplies parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' 10 is the fixed value, and the lowercase ParenBoth variant yields 8.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome As Result = IntegerType.Result(10)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
