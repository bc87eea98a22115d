' Evaluates a no-argument script reference on an Office text underline type subject to the fixed
' integer 16. The metadata properties identify the constant. The one action added in
' InitializeMetadata checks the parameter count, then records the integer Result on the accessor
' and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' This MEF export is how the resolver joins the available IElementResolver set.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoUnderlineWavyHeavyLineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action receives the ALL attribute set.
        Dim act0 = New action_noparam(ResolverActionAttributes.ALL)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoUnderlineWavyHeavyLine"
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
            ' TypeId returns this same string, whose tail is the lower-cased Name.
            Return "office.msotextunderlinetype.msounderlinewavyheavyline"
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
            ' Returns False whenever the access has parameters.
            If Not accessor.Has0Params Then Return False
            Return True
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute reads none of its arguments, so each call yields 16.
            Dim r As Result = IntegerType.Result(16)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
