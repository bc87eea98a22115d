' Evaluates msoButtonWrapCaption to the integer 14 for a subject of OfficeMsoButtonStyleType, the
' result type of MsoButtonStyleResolver. One parameterless action is placed in _actions by
' InitializeMetadata. CanHandle restricts the action to an accessor with no parameters. Execute
' wraps the literal in an integer Result and leaves it on the accessor with resolved set.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonWrapCaptionResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Built with ResolverActionAttributes.Execute, the attribute every constant resolver here
        ' passes.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonWrapCaption"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This subject id ties the constant to style values, shared with the other style
            ' constants.
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobuttonstyle.msobuttonwrapcaption"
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
            ' With any argument present Has0Params is False and so is the result here.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 14 is passed to IntegerType.Result as a literal, not computed from other style
            ' values.
            Dim _result = IntegerType.Result(14)  'msoButtonWrapCaption

            ' After this, the accessor holds the result, resolved is True, and the same object is
            ' returned.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
