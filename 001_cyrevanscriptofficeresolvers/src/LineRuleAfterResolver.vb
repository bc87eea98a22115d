' Reads and writes LineRuleAfter on a ParagraphFormat2 subject and exposes it as an
' MsoTriState-typed result. The MEF-exported resolver registers one action, which accepts a
' previous result of OfficeParagraphFormat2Type.Id. On a read, Execute fetches the property
' through late binding and wraps it. On assignment, it writes the script value and returns the
' paragraph format itself as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LineRuleAfterResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action covers both reading and assignment; its subject and result type ids are repeated
    ''' in the properties below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'paragraphFormat2.LineRuleAfter
        Dim action2 As New action_paragraphformat2_lineruleafter(0)
        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LineRuleAfter"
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
            Return "office.lineruleafter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "lineruleafter"
        End Get
    End Property

    Public Class action_paragraphformat2_lineruleafter
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches only on the previous result's type id.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Assignment path: the value is read through AnyVal rather than a typed view, then
            ' passed through ScriptUtils.UndoubleQuotes and held as a String.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prevValue As Object = accessor.prev.result.Obj

                ' Late binding converts the string to the property's type on assignment; a value
                ' that cannot convert raises at run time.
                prevValue.LineRuleAfter = value

                ' The result of an assignment is the unchanged paragraph format subject, not the
                ' assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevValue As Object = accessor.prev.result.Obj

                ' Read path: a late-bound read whose Object result is wrapped as
                ' OfficeMsoTriStateType.
                Dim value As Object = prevValue.LineRuleAfter
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
