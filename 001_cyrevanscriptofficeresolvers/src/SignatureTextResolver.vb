' Exposes SignatureText on Office signature info values as a member that can be both read and
' assigned. One action is registered, and its Execute branches on whether the access is an
' assignment. A write takes the script's string value, passes it through
' ScriptUtils.UndoubleQuotes and assigns it to the object, then hands the signature info on as the
' result. A read wraps the current text as a string result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SignatureTextResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim signatureinfo_signaturetext As New action_signatureinfo_signaturetext(0)
        _actions.Add(signatureinfo_signaturetext)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SignatureText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.signaturetext"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "signaturetext"
        End Get
    End Property
    Public Class action_signatureinfo_signaturetext

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' Only the signature info type id of the preceding result is accepted. Any other type
        ''' returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects the assignment path; otherwise the member is only read.
            If accessor.isSettingValue Then
                ' The string comes from StrVal and goes through ScriptUtils.UndoubleQuotes before
                ' it is assigned.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.SignatureText = value
                ' After an assignment the result is the signature info itself, not the new text.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.SignatureText
                ' The read path returns a StringType result rather than the subject.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
