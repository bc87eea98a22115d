' Provides a script constant for the Office text underline type whose value is always the integer
' 10. Name, type ids and the "constant" image key describe it to the host. The single nested
' action registered in InitializeMetadata checks for an empty parameter list and then writes that
' integer as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoUnderlineDashLongHeavyLineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is added to the inherited _actions list, with the ALL attribute set.
        Dim act0 = New action_noparam(ResolverActionAttributes.ALL)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoUnderlineDashLongHeavyLine"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextUnderlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextunderlinetype.msounderlinedashlongheavyline"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' These subject and result ids repeat SubjectTypeIds and ResultTypeIds, so a change to
            ' one pair needs the same change to the other.
            MyBase.New("noparam", attributes, OfficeMsoTextUnderlineTypeType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then Return False
            Return True
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No input is read here, since scope, context and subject play no part, so every
            ' successful call yields 10.
            Dim r As Result = IntegerType.Result(10)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
