' Reads the Embedded setting of a Font2 object and returns it to scripts as an MsoTriState result.
' The class is exported through MEF as an IElementResolver, and its metadata pairs the Font2
' subject type with the MsoTriState result type. InitializeMetadata registers the single nested
' action. When the previous step produced a Font2, Execute reads Embedded late-bound, wraps the
' value and flags the shared accessor resolved. Execute has no set path.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class EmbeddedResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.embedded"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return EmbeddedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "embedded"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The one action is keyed "font2", matching SubjectTypeIds.
        Dim actionfont2 As New action_font2_embedded(0)
        Me._actions.Add(actionfont2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Embedded"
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

    Public Class action_font2_embedded
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the previous result's TypeId, so accessor.prev must be
            ' non-null.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim targetObj As Object = accessor.prev.result.Obj
            ' Embedded is looked up on the runtime object. The call throws if that member is
            ' absent.
            Dim result As Object = targetObj.Embedded
            accessor.result = OfficeMsoTriStateType.Result(result)
            ' The same wrapped value is stored on the accessor and returned, so callers can read
            ' it from either place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
