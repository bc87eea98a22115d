' Exposes a script member named Sign on Office signature values. InitializeMetadata registers a
' single action and describes its four parameters in the order Execute reads them as param1 to
' param4. When Sign follows a signature value, CanHandle checks the type of that preceding result.
' Execute then calls the underlying object's Sign method with as many arguments as the script
' supplied, from none up to four. The incoming signature value is handed on as the result.
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so MEF
''' composition can discover it together with the other resolvers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SignResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The 0 is passed as the ResolverActionAttributes value. The parameters are added in the
        ' same order Execute reads them, so varSigImg is param1 and varDelSuggSignerEmail is
        ' param4.
        Dim signature_sign As New action_signature_sign(0)
        signature_sign.Add(New ElementResolverParameter("varSigImg", ObjectType.Id, False))
        signature_sign.Add(New ElementResolverParameter("varDelSuggSigner", ObjectType.Id, False))
        signature_sign.Add(New ElementResolverParameter("varDelSuggSignerLine2", ObjectType.Id, False))
        signature_sign.Add(New ElementResolverParameter("varDelSuggSignerEmail", ObjectType.Id, False))
        _actions.Add(signature_sign)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Sign"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.sign"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sign"
        End Get
    End Property
    Public Class action_signature_sign

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Only the type id of the previous element's result is compared. A result of any other
        ''' type makes this action return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeSignatureType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Exactly one branch runs, chosen by the number of parameters. For example, a call
            ' with two arguments reaches the Has2Params branch and calls Sign(varSigImg,
            ' varDelSuggSigner) with two arguments.
            If accessor.Has0Params Then

                Dim obj = accessor.prev.result.Obj
                obj.Sign()
                ' The result is the same signature result that came in, not an EmptyType result,
                ' so the next element still sees the signature. This holds even though
                ' ResultTypeIds declares EmptyType.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then

                Dim obj = accessor.prev.result.Obj
                Dim varSigImg = ScriptUtils.ParseAccessorParam(accessor.param1)

                obj.Sign(varSigImg)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then

                Dim obj = accessor.prev.result.Obj
                Dim varSigImg = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim varDelSuggSigner = ScriptUtils.ParseAccessorParam(accessor.param2)

                obj.Sign(varSigImg, varDelSuggSigner)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then

                Dim obj = accessor.prev.result.Obj
                Dim varSigImg = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim varDelSuggSigner = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim varDelSuggSignerLine2 = ScriptUtils.ParseAccessorParam(accessor.param3)

                obj.Sign(varSigImg, varDelSuggSigner, varDelSuggSignerLine2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then

                Dim obj = accessor.prev.result.Obj
                Dim varSigImg = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim varDelSuggSigner = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim varDelSuggSignerLine2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim varDelSuggSignerEmail = ScriptUtils.ParseAccessorParam(accessor.param4)

                obj.Sign(varSigImg, varDelSuggSigner, varDelSuggSignerLine2, varDelSuggSignerEmail)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' With more than four parameters no branch matches. In that case resolved is not set
            ' here, and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class


End Class
