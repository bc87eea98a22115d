' Registers a resolver named MsoTriState through a MEF export, so a MEF container can discover it
' as an IElementResolver. The resolver takes an Office subject and yields an expression typed as
' OfficeMsoTriStateType. Its one action accepts only access without arguments and produces a
' Result that has a type but no value. That result type is the subject type declared by the
' msoTrue, msoFalse, msoCTrue, msoTriStateMixed and msoTriStateToggle resolvers.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoTriStateResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' The action is registered with None, while each tri-state constant resolver registers its
        ' action with Member.
        Dim action As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoTriState"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every tri-state constant Id starts with this lowercase dotted Id, for example
    ''' office.msotristate.msotrue; TypeId returns it, so the shared value and the instance value
    ''' always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msotristate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msotristate"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id comes before the result id; both must match SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTriStateType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access that passes arguments is declined, so this action handles only the bare
            ' name.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is set on the Result; no value is assigned, so the result carries a type
            ' and nothing else.
            Dim res As New Result()
            res.TypeId = OfficeMsoTriStateType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
