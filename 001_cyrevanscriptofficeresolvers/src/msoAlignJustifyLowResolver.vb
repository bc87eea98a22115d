' Yields the integer 7 when applied without parameters to an OfficeMsoParagraphAlignmentType
' subject. The class is exported to MEF as an IElementResolver. InitializeMetadata adds a single
' Modifier action. That action's CanHandle tests only the parameter count, and its Execute builds
' IntegerType.Result(7), stores it on the accessor, sets resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoAlignJustifyLowResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoAlignJustifyLow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the plain IntegerType, so what scripts get back is a number
            ' rather than a value of the alignment type.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoParagraphAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoparagraphalignment.msoalignjustifylow"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoParagraphAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Equivalent to returning accessor.Has0Params; with one or more parameters the action
            ' declines.
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Neither scope, context nor resolver is read, so the outcome is always 7 once
            ' CanHandle has passed.
            Dim actionResult As Result = IntegerType.Result(7)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
