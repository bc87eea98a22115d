' Exposes a resolver named MsoBarProtection that maps a subject carrying the OfficeType id to a
' value tagged with the OfficeMsoBarProtectionType id. That id is the subject id every msoBarNo
' constant resolver declares, so those constants are reached through this resolver's result. Its
' single action accepts only parameterless access and answers with an otherwise empty Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' container that imports that contract discovers it without manual registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoBarProtectionResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoBarProtection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBarProtectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobarprotection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msobarprotection"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The literal 0 is passed as the action's ResolverActionAttributes; the constant resolvers
        ' pass 128 instead, so the two kinds register their actions with different attributes.
        Dim act As action_noparam = New action_noparam(0)
        _actions.Add(act)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBarProtectionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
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
            ' The Result gets only its TypeId, so this access produces a type tag with no value
            ' attached; Execute never checks parameters itself, because the zero-parameter rule
            ' lives only in CanHandle.
            Dim res As Result = New Result
            res.TypeId = OfficeMsoBarProtectionType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
