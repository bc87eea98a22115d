' Exposes a "Words" member on TextRange2 objects that takes two arguments and returns another
' TextRange2. InitializeMetadata attaches two parameter descriptors to the single action before
' registering it. Execute parses the accessor's two parameters and passes them to the object's
' Words member. Because the result carries the same type id as the subject, it can serve as the
' subject of a later step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class WordsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolver_action = New action_textrange2_words(ResolverActionAttributes.None)
        Dim param1 As ElementResolverParameter
        ' Both parameters are registered with an empty name, ObjectType.Id and False. Their order
        ' here corresponds to accessor.param1 and accessor.param2 read in Execute.
        param1 = New ElementResolverParameter("", ObjectType.Id, False)
        resolver_action.Add(param1)
        Dim param2 As ElementResolverParameter
        param2 = New ElementResolverParameter("", ObjectType.Id, False)
        resolver_action.Add(param2)
        _actions.Add(resolver_action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Words"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Subject and result ids are identical. A Words result therefore satisfies CanHandle
            ' again, so a script can apply Words to the output of Words.
            Return OfficeTextRange2Type.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.words"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "words"
        End Get
    End Property

    Public Class action_textrange2_words
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", _
                        attributes, _
                        OfficeTextRange2Type.Id, _
                        OfficeTextRange2Type.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
                    ByVal resolver As IElementResolver, _
                    ByVal scope As Scope, _
                    ByVal context As ElementContext, _
                    ByVal accessor As ElementAccessor _
                    ) As Object
            ' Execute does not check isSettingValue, so this member is only ever read.
            Dim obj = accessor.prev.result.Obj
            ' Each accessor parameter is converted with ScriptUtils.ParseAccessorParam before the
            ' call, and the two converted values are passed to Words in positional order.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim retVal = obj.Words(param1, param2)
            accessor.result = OfficeTextRange2Type.Result(retVal)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
