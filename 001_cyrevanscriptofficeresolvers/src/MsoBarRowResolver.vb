' Exposes a resolver named MsoBarRow that maps a subject with the OfficeType id to a value typed
' OfficeMsoBarRowType, which is the subject id declared by the msoBarRowFirst and msoBarRowLast
' constant resolvers. One parameterless action, added in InitializeMetadata, produces that typed
' but value-less Result and marks the access resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoBarRowResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoBarRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBarRowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both row constants build their ids by appending their lowercased name to this string, e.g.
    ''' office.msobarrow.msobarrowlast.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobarrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msobarrow"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_noparam = New action_noparam(0)
        _actions.Add(act)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBarRowType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
            ' CanHandle is just the Has0Params flag, so this action declines an access that
            ' carries even one argument.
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
            ' Execute stores the new Result on accessor.result and sets resolved to True before
            ' returning accessor.result, so the caller gets back what was just stored on the
            ' accessor.
            Dim res As Result = New Result
            res.TypeId = OfficeMsoBarRowType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
