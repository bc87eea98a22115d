' Exposes msoTextEffect2 as a named integer constant whose subject is the preset text effect type,
' and it resolves to 1. The MEF export registers the class as an IElementResolver.
' InitializeMetadata adds its single action. When the engine uses that action, CanHandle first
' requires zero arguments, and Execute then builds the integer result, stores it on the accessor
' and marks it resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffect2Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute sets this action apart from the Undefined action that the type
        ' resolver in this set uses.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("msoTextEffect2")
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return (IntegerType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return (OfficeMsoPresetTextEffectType.Id)
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id's lowercase, dotted form is the key this resolver is known by; TypeId returns
            ' it unchanged.
            Return ("office.msopresettexteffect.msotexteffect2")
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("constant")
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument count other than zero returns False here, so this action only ever
            ' serves bare references.
            If accessor.Has0Params Then
                Return (True)
            End If
            Return (False)
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result
            ' Here msoTextEffect2 yields 1; the value is fixed in the code and ignores scope and
            ' context.
            result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
