' Returns the integer 2 as a script constant for subjects of the Office text underline type. The
' outer class exposes the name, type ids and image key. The nested action added in
' InitializeMetadata verifies that no parameters were supplied, then sets the accessor's result
' and resolved flag before returning the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The export lets MEF include this resolver wherever IElementResolver instances are imported.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoUnderlineSingleLineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act0 = New action_noparam(ResolverActionAttributes.ALL)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoUnderlineSingleLine"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject id ties the constant to Office text underline type values, as the action
            ' constructor also states.
            Return OfficeMsoTextUnderlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextunderlinetype.msounderlinesingleline"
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
            ' Only an access with zero parameters is handled.
            If Not accessor.Has0Params Then Return False
            Return True
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result = IntegerType.Result(2)
            ' The order is result first, then resolved, then the stored result is returned.
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
