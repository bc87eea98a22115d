' Exposes SignatureProvider on two subject types, signature info and signature setup, through two
' separate actions registered in InitializeMetadata. Each action's CanHandle accepts only its own
' subject type, so for a given preceding result at most one of them applies. Both Execute methods
' read the same SignatureProvider member from the underlying object and wrap it as a string
' result. Neither Execute checks isSettingValue, so an assignment access runs the same read path.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SignatureProviderResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' No parameters are declared for either action. Each action is constructed with 0 as its
    ''' attributes value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim signatureinfo_signatureprovider As New action_signatureinfo_signatureprovider(0)
        _actions.Add(signatureinfo_signatureprovider)
        Dim signaturesetup_signatureprovider As New action_signaturesetup_signatureprovider(0)
        _actions.Add(signaturesetup_signatureprovider)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SignatureProvider"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Both subject ids are joined with a single comma and no spaces, which covers the two
            ' actions registered above.
            Return OfficeSignatureInfoType.Id & "," & OfficeSignatureSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.signatureprovider"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "signatureprovider"
        End Get
    End Property
    Public Class action_signatureinfo_signatureprovider

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the subject name, the attributes, the accepted subject type id and
            ' the result type id. This is the same shape as the setup action below.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.SignatureProvider
            ' StringType.Result wraps the raw member value, so the result carries the string type
            ' id declared in ResultTypeIds.
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_signaturesetup_signatureprovider

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' This reads the same SignatureProvider member as the info action; only the accepted
            ' subject type differs.
            Dim result = obj.SignatureProvider
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
