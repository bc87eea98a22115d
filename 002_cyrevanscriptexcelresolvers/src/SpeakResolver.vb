' Invokes Speak from script on two kinds of Excel subject, ranges and speech objects. Each kind
' has its own nested action, chosen by the previous step's result TypeId. InitializeMetadata
' registers each action with named parameters in the positional order that Execute later forwards
' them. Each Execute dispatches on the number of arguments supplied and converts each raw argument
' with ScriptUtils.ParseAccessorParam. It then calls Speak on the wrapped object and passes the
' subject's result through unchanged instead of producing a new value.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.annotations

<Export(GetType(IElementResolver))>
Public Class SpeakResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim range = New action_range_speak(ResolverActionAttributes.None)
        ' Parameter order here matches the positional order Execute uses: param1 is SpeakDirection
        ' and param2 is SpeakFormulas.
        Dim range_SpeakDirection = New ElementResolverParameter("SpeakDirection", ObjectType.Id, False)
        range.Add(range_SpeakDirection)
        Dim range_SpeakFormulas = New ElementResolverParameter("SpeakFormulas", ObjectType.Id, False)
        range.Add(range_SpeakFormulas)
        _actions.Add(range)

        Dim speech = New action_speech_speak(ResolverActionAttributes.None)
        ' Text is the only parameter registered with StringType; the other three use ObjectType.
        ' Execute forwards param1 through param4 in the order Text, SpeakAsync, SpeakXML, Purge.
        Dim speech_Text = New ElementResolverParameter("Text", StringType.Id, False)
        speech.Add(speech_Text)
        Dim speech_SpeakAsync = New ElementResolverParameter("SpeakAsync", ObjectType.Id, False)
        speech.Add(speech_SpeakAsync)
        Dim speech_SpeakXML = New ElementResolverParameter("SpeakXML", ObjectType.Id, False)
        speech.Add(speech_SpeakXML)
        Dim speech_Purge = New ElementResolverParameter("Purge", ObjectType.Id, False)
        speech.Add(speech_Purge)
        _actions.Add(speech)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Speak"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' There are two subject ids, one per action, and both actions share the EmptyType
            ' result id below.
            Return ExcelRangeType.Id + "," _
                 + ExcelSpeechType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.speak"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "speak"
        End Get
    End Property

    ''' <summary>
    ''' This action handles range subjects, and its constructor pairs ExcelRangeType with the
    ''' EmptyType result id.
    ''' </summary>
    Public Class action_range_speak
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelRangeType selects this action; a speech subject
            ' goes to action_speech_speak instead.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' A range accepts zero, one or two arguments, matching its two registered parameters.
            ' For example, a call with two arguments takes the Has2Params branch and runs
            ' obj.Speak(param1, param2).
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                obj.Speak()
                ' The range subject itself becomes the step's result; nothing is read back from
                ' Speak.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' ParseAccessorParam turns the raw script argument into the value handed to Speak.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                obj.Speak(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                obj.Speak(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            ' With three or more arguments no branch runs, so resolved is left as it was and
            ' whatever accessor.result already held is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' This action handles speech subjects; unlike a range, its Speak call always takes at least
    ''' the text argument.
    ''' </summary>
    Public Class action_speech_speak
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("speech", attributes, ExcelSpeechType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSpeechType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' There is no zero-argument branch here. One to four arguments map to Speak calls with
            ' that many values; for example, three arguments run obj.Speak(param1, param2,
            ' param3).
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                obj.Speak(param1)
                ' As with ranges, the speech subject is passed through as the result, whatever
                ' Speak does.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                obj.Speak(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                obj.Speak(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' All four registered parameters are supplied, in the order Text, SpeakAsync,
                ' SpeakXML, Purge.
                obj.Speak(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            ' With zero or more than four arguments no branch runs, and accessor.result is
            ' returned as it already stood.
            Return accessor.result
        End Function

    End Class

End Class
