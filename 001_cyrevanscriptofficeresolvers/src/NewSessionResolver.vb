' Exposes a script member named NewSession for encryption provider objects. Its single action
' checks that the preceding result is an encryption provider. It then passes one parsed
' ParentWindow argument to the object's NewSession method through late binding and wraps the
' return value as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported under the IElementResolver contract so MEF can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NewSessionResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_encryptionprovider_newsession As New action_encryptionprovider_newsession(ResolverActionAttributes.None)
        ' ParentWindow is typed with the generic object id and is the only parameter, so Execute
        ' reads it from param1.
        Dim a_encryptionprovider_newsession_param_parentwindow As New ElementResolverParameter("ParentWindow", ObjectType.Id, False)
        a_encryptionprovider_newsession.Add(a_encryptionprovider_newsession_param_parentwindow)
        _actions.Add(a_encryptionprovider_newsession)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NewSession"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject type, matching the one action registered above.
            Return OfficeEncryptionProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.newsession"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "newsession"
        End Get
    End Property

    Public Class action_encryptionprovider_newsession : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeEncryptionProviderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The value produced by ParseAccessorParam is passed straight to the method call
            ' below.
            Dim ParentWindow = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound call on an Object reference; a missing member or mismatched argument
            ' surfaces as a run-time exception out of Execute.
            Dim result_obj = obj.NewSession(ParentWindow)
            ' The return value is wrapped as an integer result; the accessor is then flagged
            ' resolved and its result returned.
            accessor.result = IntegerType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
