' Reads and writes LineRuleBefore on a ParagraphFormat2 subject, with an MsoTriState-typed result.
' The single action, exported with the resolver through MEF, accepts a previous result typed
' OfficeParagraphFormat2Type.Id. Reads use late binding and wrap the returned value. Writes store
' the script value and leave the paragraph format as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LineRuleBeforeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action, which handles both directions depending on isSettingValue.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'paragraphFormat2.LineRuleBefore
        Dim action2 As New action_paragraphformat2_linerulebefore(0)
        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LineRuleBefore"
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
            Return "office.linerulebefore"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "linerulebefore"
        End Get
    End Property

    Public Class action_paragraphformat2_linerulebefore
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is the ParagraphFormat2 id.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' For assignment, AnyVal supplies the incoming value, which then goes through
            ' ScriptUtils.UndoubleQuotes and is kept as a String.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prevValue As Object = accessor.prev.result.Obj

                ' The String is converted by late binding when the property is set; an
                ' unconvertible value raises at run time.
                prevValue.LineRuleBefore = value

                ' After a write, the subject itself becomes the result rather than the tri-state
                ' value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevValue As Object = accessor.prev.result.Obj

                ' Read branch: the property is looked up at run time and wrapped with
                ' OfficeMsoTriStateType.Result.
                Dim value As Object = prevValue.LineRuleBefore
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
