' Lets a script call AddSignatureLine on an Office signature-set object and continue with the
' signature it returns. The resolver is exported through MEF as an IElementResolver, and
' InitializeMetadata registers one nested action for it. That action's CanHandle accepts the
' element only when the previous result is typed as a signature set. Its Execute then calls the
' method by late binding and wraps the return value as a signature result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AddSignatureLineResolver


    Inherits AbstractOfficeResolver

    Public Class action_signatureset_addsignatureline
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same ones SubjectTypeIds and
            ' ResultTypeIds report below, so the action and the resolver describe the same
            ' signature-set to signature mapping.
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, OfficeSignatureType.Id)


        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only zero or one argument is handled. With any other count neither branch runs,
            ' resolved is not set, and the accessor's existing result is returned unchanged.
            If accessor.Has0Params Then

                Dim sobj As Object = accessor.prev.result.Obj
                ' sobj is typed Object, so AddSignatureLine is looked up at run time on the
                ' wrapped object, and a missing member or a failing call raises an exception here.
                Dim result As Object = sobj.AddSignatureLine()

                accessor.result = OfficeSignatureType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                Dim sobj As Object = accessor.prev.result.Obj
                ' The script argument is converted by ScriptUtils.ParseAccessorParam before it is
                ' forwarded as the single argument of the call.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)


                Dim result As Object = sobj.AddSignatureLine(param1)


                accessor.result = OfficeSignatureType.Result(result)
                accessor.resolved = True


            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_signatureset_addsignatureline(ResolverActionAttributes.None)


        ' Describes the one argument used by the one-argument branch of Execute, typed as a
        ' generic object.
        Dim parameter1 As New ElementResolverParameter("varSigProv", ObjectType.Id, False)

        action.Add(parameter1)

        Me._actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AddSignatureLine"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureSetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return OfficeSignatureType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id is the key for this resolver; TypeId returns it so the class and its instances
    ''' report the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.addsignatureline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "addsignatureline"
        End Get
    End Property

End Class
