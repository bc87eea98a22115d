' Exposes SigningInstructions on Office signature setup values as a member that can be both read
' and assigned. The one registered action accepts only a preceding signature setup result. Its
' Execute either assigns a string or reads the current value. An assignment converts the script's
' string value with ScriptUtils.UndoubleQuotes and leaves the setup object as the result. A read
' returns the instructions wrapped as a string result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SigningInstructionsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim signaturesetup_signinginstructions As New action_signaturesetup_signinginstructions(0)
        _actions.Add(signaturesetup_signinginstructions)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SigningInstructions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.signinginstructions"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "signinginstructions"
        End Get
    End Property
    Public Class action_signaturesetup_signinginstructions

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' Only the signature setup type id of the previous result is accepted. Any other type
        ''' yields False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branch depends on isSettingValue: true means the script is assigning to the
            ' member.
            If accessor.isSettingValue Then
                ' StrVal is passed through ScriptUtils.UndoubleQuotes before it reaches the
                ' object.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.SigningInstructions = value
                ' The setup object is passed on unchanged as the result, so the assigned string is
                ' not returned.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.SigningInstructions
                ' On a read, the raw member value is wrapped by StringType.Result to match the
                ' declared result type.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
