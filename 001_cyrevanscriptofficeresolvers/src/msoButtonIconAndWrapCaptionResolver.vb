' Resolves msoButtonIconAndWrapCaption to the integer 7 for a subject typed
' OfficeMsoButtonStyleType, the type MsoButtonStyleResolver yields. The exported resolver's
' InitializeMetadata adds one no-parameter action. That action's CanHandle accepts only access
' without arguments. Its Execute produces an IntegerType result and stores it on the accessor
' alongside the resolved flag.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonIconAndWrapCaptionResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Created with ResolverActionAttributes.Execute, matching the other constant resolvers.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonIconAndWrapCaption"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject id limits this constant to values typed as a button style.
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobuttonstyle.msobuttoniconandwrapcaption"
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
            ' Any parameters make this return False, so only a bare reference to the constant is
            ' handled.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The literal 7 is handed to IntegerType.Result as written.
            Dim _result = IntegerType.Result(7)  'msoButtonIconAndWrapCaption

            ' The accessor is left with this result and resolved True; the same object is the
            ' return value.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
