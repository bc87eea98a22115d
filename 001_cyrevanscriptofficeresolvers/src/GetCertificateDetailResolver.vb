' Lets a script take a signature-info value from the previous step of an accessor chain and fetch
' one certificate detail from it, returning the answer as a generic object. The export attribute
' makes the class discoverable as an IElementResolver. InitializeMetadata registers one nested
' action with its single parameter. At run time, CanHandle gates that action on the previous
' result's type id, and Execute reads the argument, makes the call and stores the wrapped value
' back on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetCertificateDetailResolver
    Inherits AbstractOfficeResolver
    Public Class action_signatureinfo_getcertificatedetail
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the action name, its attributes, the accepted subject type id and
            ' the produced result type id. The subject id must match the one tested in CanHandle.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads accessor.prev.result, so this action needs a preceding step and cannot start a
            ' chain.
            If (accessor.prev.result.TypeId = OfficeSignatureInfoType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objSignatureInfo = accessor.prev.result.Obj
            ' param1 carries the "certdet" argument declared first in InitializeMetadata.
            Dim _certDet = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj = objSignatureInfo.GetCertificateDetail(_certDet)
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            ' The same wrapped value is both stored on the accessor and returned.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_signatureinfo_getcertificatedetail(ResolverActionAttributes.None)
        Dim param1 As New ElementResolverParameter("certdet", OfficeCertificateDetailType.Id, False)
        action1.Add(param1)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetCertificateDetail"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.getcertificatedetail"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getcertificatedetail"
        End Get
    End Property

End Class
