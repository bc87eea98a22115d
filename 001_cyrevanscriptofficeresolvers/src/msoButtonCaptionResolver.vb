' Resolves msoButtonCaption, one of the button-style constants, to the integer 2 when applied to a
' subject of OfficeMsoButtonStyleType. The exported class registers a single no-parameter action
' during InitializeMetadata. That action's CanHandle accepts only an accessor with zero
' parameters. Execute then builds the integer result and records it on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonCaptionResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonCaption"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The same id MsoButtonStyleResolver reports as its result type, linking a style value
            ' to this constant.
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobuttonstyle.msobuttoncaption"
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
            ' True for no arguments, False otherwise, so msoButtonCaption written with arguments
            ' is not handled here.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 2 is shared with msoButtonMixed and msoCalloutAngle30; the three differ
            ' only in subject type id.
            Dim _result = IntegerType.Result(2)  'msoButtonCaption

            ' Both the stored result and the resolved flag are set before returning.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
