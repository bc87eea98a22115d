' Exposes SelectCertificateDetailByThumbprint as a script step on a signature info value. It
' passes one string argument to the wrapped object's method of that name and yields an empty
' result rather than anything the call returns. MEF discovers the class through the Export
' attribute, and InitializeMetadata registers the one action. CanHandle accepts it only when the
' previous step's result carries OfficeSignatureInfoType.Id, and Execute performs the call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SelectCertificateDetailByThumbprintResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_signatureinfo_selectcertificatedetailbythumbprint
        Dim parameter As ElementResolverParameter

        action = New action_signatureinfo_selectcertificatedetailbythumbprint(ResolverActionAttributes.None)
        ' Declares the single string argument; Execute reads it from accessor.param1, so adding
        ' parameters here also means reading them there.
        parameter = New ElementResolverParameter("bstrThumbprint", StringType.Id, False)
        action.Add(parameter)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SelectCertificateDetailByThumbprint"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' EmptyType marks the step as producing no usable value, matching the EmptyType.Result
            ' that Execute stores.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.selectcertificatedetailbythumbprint"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "selectcertificatedetailbythumbprint"
        End Get
    End Property

    Public Class action_signatureinfo_selectcertificatedetailbythumbprint
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj, obj1 As Object
            obj = accessor.prev.result.Obj
            obj1 = ParseAccessorParam(accessor.param1)

            ' Late bound: the method is looked up by name on the runtime object, and any return
            ' value is dropped because the step reports EmptyType.Result.
            obj.SelectCertificateDetailByThumbprint(obj1)

            accessor.result = EmptyType.Result
            ' The result is stored on the accessor as well as returned, so a later accessor whose
            ' prev is this one can read it through prev.result, as every CanHandle here does.
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
