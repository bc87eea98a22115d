' Reads or writes the SpeakCellOnEnter flag of an Excel speech subject from script. The single
' action accepts a step only when the previous result is typed ExcelSpeechType. Execute then
' branches on whether the accessor is assigning a value. A write stores the value on the wrapped
' object and passes the speech subject through, while a read wraps the flag as a BooleanType
' result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.annotations

<Export(GetType(IElementResolver))>
Public Class SpeakCellOnEnterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' With only this one action, SubjectTypeIds and ResultTypeIds each hold a single id.
        Dim speech = New action_speech_speakcellonenter(ResolverActionAttributes.None)
        _actions.Add(speech)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SpeakCellOnEnter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpeechType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.speakcellonenter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "speakcellonenter"
        End Get
    End Property

    Public Class action_speech_speakcellonenter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("speech", attributes, ExcelSpeechType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The action is chosen only when the preceding step produced a speech subject; any
            ' other TypeId makes this return False.
            If accessor.prev.result.TypeId = ExcelSpeechType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' When assigning, the step's result stays the speech subject rather than the boolean,
            ' so the assignment yields the object it changed.
            If accessor.isSettingValue Then
                ' The stored value comes from accessor.value.BooleanVal after passing through
                ' ScriptUtils.UndoubleQuotes.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.SpeakCellOnEnter = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                ' On read, the raw flag is wrapped with BooleanType.Result, matching the
                ' BooleanType result id given in the constructor.
                Dim res = obj.SpeakCellOnEnter
                accessor.result = BooleanType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
