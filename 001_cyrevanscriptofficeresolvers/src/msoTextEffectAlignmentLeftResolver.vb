' Resolves msoTextEffectAlignmentLeft on a text effect alignment subject to the integer 1.
' InitializeMetadata registers one Constant action. It accepts only a reference without parameters
' and sets the integer Result on the accessor before marking it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver so a composition container can discover it.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffectAlignmentLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextEffectAlignmentLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The integer result id, matched by the last argument of the action's base call.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextEffectAlignmentType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' A child of office.msotexteffectalignment; TypeId reports the same string.
            Return "office.msotexteffectalignment.msotexteffectalignmentleft"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ' icon for resolver
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The common key for constant resolvers.
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes,
                       OfficeMsoTextEffectAlignmentType.Id,
                       cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim handled = False
            ' The parameter count is the only criterion.
            If accessor.Has0Params Then
                handled = True
            End If
            Return handled
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim r As cyrevan.script.common.Result
            ' 1 is also what msoStandardCharWrap and msoTextDirectionLeftToRight return; the
            ' alignment subject sets this one apart.
            r = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            ' The same object as accessor.result.
            Return accessor.result
        End Function
    End Class
End Class
