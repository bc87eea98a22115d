' Reads or writes the HangingPunctuation member of a paragraphformat2 object from the previous
' script step. The single action is registered with DefaultAuto attributes, and Execute branches
' on accessor.isSettingValue. An assignment writes the value and passes the previous result
' through, while a read wraps the member in a tri-state result. CanHandle admits the step only
' when the previous result carries the paragraphformat2 type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class HangingPunctuationResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_paragraphformat2_hangingpunctuation(ResolverActionAttributes.DefaultAuto)

        _actions.Add(a1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HangingPunctuation"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.hangingpunctuation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hangingpunctuation"
        End Get
    End Property

    ' <action subject="paragraphformat2" result="msotristate">

    Class action_paragraphformat2_hangingpunctuation
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is taken from AnyVal, turned into a string with CStr and run
                ' through ScriptUtils.UndoubleQuotes before it is assigned, so what reaches the
                ' property is a string.
                Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))

                Dim subj = accessor.prev.result.Obj
                subj.HangingPunctuation = val
                ' On assignment the result stays the subject's own result rather than the new
                ' value, so afterwards the accessor still refers to the paragraphformat2 object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim subj = accessor.prev.result.Obj

                Dim prop = subj.HangingPunctuation

                ' Only the read branch produces a tri-state result.
                accessor.result = OfficeMsoTriStateType.Result(prop)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ' </action>
End Class
