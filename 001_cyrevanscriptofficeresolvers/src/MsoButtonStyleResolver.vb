' Turns the script name MsoButtonStyle, used on an OfficeType subject, into a Result whose only
' content is the type id OfficeMsoButtonStyleType.Id. Eight constant resolvers declare that id as
' their subject: msoButtonAutomatic, Caption, Icon, IconAndCaption, IconAndCaptionBelow,
' IconAndWrapCaption, IconAndWrapCaptionBelow and WrapCaption. The style value produced here is
' therefore what those constants hang from. A single parameterless action, registered in
' InitializeMetadata, does the work.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class MsoButtonStyleResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Attributes are Nothing here, the same as MsoButtonStateResolver, whereas every constant
        ' resolver shown passes ResolverActionAttributes.Execute.
        Dim act0 As New action_noparam(Nothing)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoButtonStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msobuttonstyle"
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Each style constant's Id begins with this string, e.g.
            ' office.msobuttonstyle.msobuttonicon.
            Return "office.msobuttonstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoButtonStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params decides alone; the If returns it unchanged.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No payload is set, so the result is only a typed marker for the constants that
            ' follow it.
            Dim _result = New common.Result
            _result.TypeId = OfficeMsoButtonStyleType.Id

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
