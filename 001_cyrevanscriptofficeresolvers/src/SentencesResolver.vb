' Exposes Sentences as a script step on a TextRange2 value. It passes two argument values to the
' wrapped object's Sentences method and wraps the returned range as another TextRange2 value. MEF
' discovers the class through the Export attribute, and InitializeMetadata registers one action
' with two parameters. CanHandle accepts only a previous result typed OfficeTextRange2Type.Id, and
' Execute makes the call. Subject and result are declared with the same type id,
' OfficeTextRange2Type.Id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SentencesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_textrange2_sentences
        Dim parameter As ElementResolverParameter

        action = New action_textrange2_sentences(ResolverActionAttributes.None)
        ' Two parameters are registered, matching the two values Execute reads from param1 and
        ' param2; both are unnamed and typed ObjectType.Id.
        parameter = New ElementResolverParameter("", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("", ObjectType.Id, False)
        action.Add(parameter)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Sentences"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.sentences"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sentences"
        End Get
    End Property

    Public Class action_textrange2_sentences
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj, obj1, obj2 As Object
            obj = accessor.prev.result.Obj
            obj1 = ParseAccessorParam(accessor.param1)
            obj2 = ParseAccessorParam(accessor.param2)

            ' Late bound: Sentences is looked up by name on the runtime object, with both parsed
            ' values passed as positional arguments in param1, param2 order.
            Dim obj3 As Object = obj.Sentences(obj1, obj2)

            ' The returned object is wrapped as a TextRange2 value, matching ResultTypeIds, and
            ' stored on the accessor before it is marked resolved.
            accessor.result = OfficeTextRange2Type.Result(obj3)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
