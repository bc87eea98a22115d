' Maps the style constant msoButtonIconAndCaptionBelow to the integer 11 when it is read from a
' subject typed OfficeMsoButtonStyleType. The class is exported as an IElementResolver and fills
' _actions with one parameterless action in InitializeMetadata. That action's CanHandle accepts
' only argument-free access. Its Execute wraps the literal in an integer Result and records it on
' the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonIconAndCaptionBelowResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonIconAndCaptionBelow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Must equal MsoButtonStyleResolver's result type id for this constant to apply to a
            ' style value.
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' The style type's Id plus the lowercased constant name.
            Return "office.msobuttonstyle.msobuttoniconandcaptionbelow"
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
            ' Only an accessor with zero parameters passes; anything else makes this action
            ' decline.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The literal 11 is passed straight to IntegerType.Result; it is not derived from the
            ' other style values such as 3 for msoButtonIconAndCaption.
            Dim _result = IntegerType.Result(11)  'msoButtonIconAndCaptionBelow

            ' Result and resolved flag are both written before the same object is returned.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
