' Runs HashStream on a signature-provider object from the previous script step, passing two
' arguments parsed from the accessor, and returns whatever comes back as a generic object result.
' InitializeMetadata registers one execute action with two object-typed parameters. The first is
' named QueryContinue and the second has an empty name. CanHandle gates on the previous result's
' type id, and Execute relies on that check before calling into the subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class HashStreamResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_signatureprovider_hashstream(ResolverActionAttributes.DefaultExecute)

        ' Execute reads accessor.param1 and accessor.param2 in the same order these two parameters
        ' are added.
        Dim p1 = New ElementResolverParameter("QueryContinue", ObjectType.Id, False)
        a1.Add(p1)
        ' This second parameter is given an empty name, and Execute refers to it only as Param2.
        Dim p2 = New ElementResolverParameter("", ObjectType.Id, False)
        a1.Add(p2)

        _actions.Add(a1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HashStream"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.hashstream"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hashstream"
        End Get
    End Property

    ' <action subject="signatureprovider" result="object">

    Class action_signatureprovider_hashstream
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj

            ' Both arguments are parsed with ScriptUtils.ParseAccessorParam, as the idMso argument
            ' is in GetVisibleMsoResolver, and are then passed to HashStream by position.
            Dim QueryContinue = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            Dim prop = subj.HashStream(QueryContinue, Param2)

            ' The return value is wrapped as ObjectType without any conversion, which matches
            ' ResultTypeIds.
            accessor.result = ObjectType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' </action>
End Class
