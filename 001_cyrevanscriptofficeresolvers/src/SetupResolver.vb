' Exposes a Setup script element that reads the Setup value from an Office signature subject.
' Unlike the other resolvers here, its action produces a typed result rather than an empty one.
' Execute wraps the value with OfficeSignatureSetupType, so the accessor's result carries that
' type's id.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SetupResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' No parameters are declared, and Execute supplies no arguments when it reads Setup from the
    ''' subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_signature_setup(0)
        MyBase._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Setup"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property
    ''' <summary>
    ''' Reports the signature setup type as the result, which matches both the action's constructor
    ''' and the type that Execute wraps its value in.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.setup"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setup"
        End Get
    End Property

    Public Class action_signature_setup
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, OfficeSignatureSetupType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' The value is taken from the previous result's object and wrapped through
            ' OfficeSignatureSetupType.Result, so the stored result carries the setup type id
            ' instead of the empty one.
            Dim signatureSetup = subject.Setup
            accessor.result = OfficeSignatureSetupType.Result(signatureSetup)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
