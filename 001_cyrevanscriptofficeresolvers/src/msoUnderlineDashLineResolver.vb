' Supplies a script constant that evaluates to the fixed integer 7 when applied to a subject of
' the Office text underline type. The outer class carries identity metadata, and
' InitializeMetadata registers one nested action. That action's CanHandle admits only
' parameterless references, and its Execute then stores the result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container find this class as an IElementResolver without
''' registering it by hand.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoUnderlineDashLineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act0 = New action_noparam(ResolverActionAttributes.ALL)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoUnderlineDashLine"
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
            Return "office.msotextunderlinetype.msounderlinedashline"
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
            MyBase.New("noparam", attributes, OfficeMsoTextUnderlineTypeType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A reference carrying any argument makes this return False, so the action declines
            ' it.
            If Not accessor.Has0Params Then Return False
            Return True
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result = IntegerType.Result(7)
            accessor.result = r
            ' The Result is stored first and the accessor is then flagged resolved, so the object
            ' returned is the one just stored.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
