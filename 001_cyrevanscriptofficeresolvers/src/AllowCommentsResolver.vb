' Lets scripts read or change the AllowComments flag of an Office SignatureSetup object. The
' MEF-exported resolver registers one action that is chosen when the previous result is typed as a
' signature setup. Its Execute branches on accessor.isSettingValue. It either writes the value
' through late binding and passes the setup object on, or reads the flag and returns it as a
' Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AllowCommentsResolver


    Inherits AbstractOfficeResolver

    Public Class action_signaturesetup_allowcomments
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, BooleanType.Id)


        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then 'setting 'signaturesetup.allowcomments' value

                ' The value is read through BooleanVal rather than AnyVal, then passed through
                ' ScriptUtils.UndoubleQuotes before the late-bound assignment.
                Dim pval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim sobj As Object = accessor.prev.result.Obj
                sobj.AllowComments = pval
                ' On assignment the result stays the signature setup object, so the chain
                ' continues on it rather than on the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else    'getting 'signaturesetup.allowcomments' value
                Dim sobj As Object = accessor.prev.result.Obj

                Dim pval = sobj.AllowComments
                ' On read, the flag is wrapped as a BooleanType result, matching ResultTypeIds.
                accessor.result = BooleanType.Result(pval)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_signaturesetup_allowcomments(ResolverActionAttributes.None)


        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AllowComments"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.allowcomments"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "allowcomments"
        End Get
    End Property

End Class
