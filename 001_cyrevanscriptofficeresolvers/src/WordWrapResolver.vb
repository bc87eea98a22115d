' Exposes a "WordWrap" member on ParagraphFormat2 objects as a read/write script step. The single
' action is chosen when the previous result is typed OfficeParagraphFormat2Type.Id. Reads return
' the value wrapped as an MsoTriState result, while writes assign the new value and yield the
' paragraph format result. Both paths set accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class WordWrapResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolver_action = New action_paragraphformat2_wordwrap(ResolverActionAttributes.None)
        _actions.Add(resolver_action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WordWrap"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The advertised result id is the same type that Execute uses on the read path,
            ' OfficeMsoTriStateType.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.wordwrap"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "wordwrap"
        End Get
    End Property

    Public Class action_paragraphformat2_wordwrap
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", _
                        attributes, _
                        OfficeParagraphFormat2Type.Id, _
                        OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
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
            If accessor.isSettingValue Then
                ' As in the other write paths, the raw AnyVal passes through
                ' ScriptUtils.UndoubleQuotes, and the outcome is assigned to WordWrap without
                ' further conversion here.
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.WordWrap = setVal
                ' Returning the previous result keeps the chain on the ParagraphFormat2 object
                ' after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.WordWrap
                ' Wrapping with OfficeMsoTriStateType.Result tags the read value with the type id
                ' declared in ResultTypeIds.
                accessor.result = OfficeMsoTriStateType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
