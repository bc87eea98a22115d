' Reads and writes LineRuleWithin on a ParagraphFormat2 subject and reports it as an
' MsoTriState-typed result. The MEF-exported resolver holds one action. Its CanHandle accepts a
' previous result typed OfficeParagraphFormat2Type.Id, and its Execute either reads the property
' through late binding or assigns the script value. After an assignment, the paragraph format
' remains the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LineRuleWithinResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' A single action serves both reads and assignment for this member.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'paragraphFormat2.LineRuleWithin
        Dim action2 As New action_paragraphformat2_linerulewithin(0)
        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LineRuleWithin"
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


    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.linerulewithin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "linerulewithin"
        End Get
    End Property

    Public Class action_paragraphformat2_linerulewithin
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matching depends on the previous result's type id alone.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Assignment path: AnyVal is used instead of a typed view, the text goes through
            ' ScriptUtils.UndoubleQuotes, and it is stored as a String.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prevValue As Object = accessor.prev.result.Obj

                ' Late binding performs the conversion to the property's type here; failure raises
                ' at run time.
                prevValue.LineRuleWithin = value

                ' Returning the previous result keeps the paragraph format as the current subject
                ' after the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevValue As Object = accessor.prev.result.Obj

                ' The read is late-bound and the Object result is wrapped with
                ' OfficeMsoTriStateType.Result.
                Dim value As Object = prevValue.LineRuleWithin
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
