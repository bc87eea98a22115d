' Defines msoBarRowLast, an integer constant reached from the OfficeMsoBarRowType subject. Its
' resolver registers one action that runs only for argument-free access and returns
' IntegerType.Result(-1) after storing it on the accessor and marking it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBarRowLastResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarRowLast"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoBarRowType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The row group's prefix office.msobarrow plus the lowercased name gives this id.
            Return "office.msobarrow.msobarrowlast"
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

    Protected Overrides Sub InitializeMetadata()
        ' Like every constant resolver here, the action is registered with 128 as its
        ' ResolverActionAttributes.
        Dim act As action_noparam = New action_noparam(128)
        _actions.Add(act)
    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBarRowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
            ' A call with parameters gets False from this action.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' -1 is the only negative value any of these constants returns. It is one less than
            ' msoBarRowFirst's 0, so a test such as value < 0 singles it out.
            Dim res As Result = IntegerType.Result(-1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
