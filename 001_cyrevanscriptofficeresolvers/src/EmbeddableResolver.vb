' Reads the Embeddable setting of a Font2 object and returns it to scripts as an MsoTriState
' result. The class is exported through MEF as an IElementResolver, and InitializeMetadata
' registers one nested action keyed on Font2. CanHandle accepts only a Font2 result from the
' previous step. Execute then reads the property late-bound, wraps it and stores it on the shared
' accessor. Since isSettingValue is never checked, the setting can only be read.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class EmbeddableResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.embeddable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return EmbeddableResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "embeddable"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' There is one action, keyed "font2", with the same type ids the resolver advertises.
        Dim actionfont2 As New action_font2_embeddable(0)
        Me._actions.Add(actionfont2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Embeddable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Class action_font2_embeddable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' accessor.prev.result must already hold the earlier step's value for this comparison.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim targetObj As Object = accessor.prev.result.Obj
            ' This is a late-bound member read, so a missing Embeddable member fails at run time.
            Dim result As Object = targetObj.Embeddable
            ' The raw value goes to OfficeMsoTriStateType.Result without a cast.
            accessor.result = OfficeMsoTriStateType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
