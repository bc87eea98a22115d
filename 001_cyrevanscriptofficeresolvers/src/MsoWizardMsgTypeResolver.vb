' Registers, for MEF discovery as an IElementResolver, the resolver for a bare MsoWizardMsgType
' reference on the Office subject type. Its one action yields a result typed as the wizard-message
' type with no value attached. The msoWizardMsg constant resolvers in this document use that type
' id as their subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoWizardMsgTypeResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoWizardMsgTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A fresh Result is built on each call. It is stored on the accessor with resolved
            ' set, and the same object is returned, so callers may read either.
            Dim r As New Result
            r.TypeId = OfficeMsoWizardMsgTypeType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoWizardMsgType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoWizardMsgTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The constant ids in this document extend this one, for example
    ''' office.msowizardmsgtype.msowizardmsgresuming.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msowizardmsgtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The key here is the lower-case type name, while the constant resolvers share the key
    ''' constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msowizardmsgtype"
        End Get
    End Property

End Class
