' Evaluates msoButtonIconAndWrapCaptionBelow to the integer 15 when used on a subject of
' OfficeMsoButtonStyleType. This is the largest value among the style constants shown.
' InitializeMetadata places one parameterless action in _actions. That action's CanHandle admits
' it only when the accessor has no parameters. Its Execute wraps 15 in an integer Result and marks
' the accessor resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonIconAndWrapCaptionBelowResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonIconAndWrapCaptionBelow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject type id as every other button-style constant and the result type of
            ' MsoButtonStyleResolver.
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased constant name appended to the style type's Id office.msobuttonstyle.
            Return "office.msobuttonstyle.msobuttoniconandwrapcaptionbelow"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns Has0Params unchanged: with no arguments True, with any argument False.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The literal 15 goes directly into IntegerType.Result; no lookup or arithmetic is
            ' involved.
            Dim _result = IntegerType.Result(15)  'msoButtonIconAndWrapCaptionBelow

            ' Result is stored and resolved set before the same object is returned.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
