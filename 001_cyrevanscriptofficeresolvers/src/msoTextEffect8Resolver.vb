' Exposes msoTextEffect8 as an integer constant whose subject is the preset text effect type, and
' it resolves to 7. Discovery goes through the MEF Export attribute. InitializeMetadata adds the
' only action, flagged Constant and bound to the same subject and result ids the class reports.
' That action's CanHandle passes bare uses, and its Execute writes the fixed value to the
' accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffect8Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only this action exists, so argument-taking uses of this name have no handler here.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("msoTextEffect8")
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
            ' TypeId returns this string, so the instance id always equals the shared Id.
            Return ("office.msopresettexteffect.msotexteffect8")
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
            ' The ids passed here must match the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return (True)
            End If
            Return (False)
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result
            ' The result is 7 regardless of scope or context; it is stored on the accessor, which
            ' is then marked resolved.
            result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
