' Exposes the UnderlineStyle member of Office Font2 objects through a resolver exported with MEF's
' Export attribute, with one registered action. The action claims a step whose previous result has
' the Font2 wrapper id. On assignment, it writes the unquoted script value to UnderlineStyle by
' late binding and returns the previous result. Otherwise it reads UnderlineStyle and wraps the
' raw value as OfficeMsoTextUnderlineTypeType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Office UnderlineStyle
''' </summary>
''' <remarks>
''' SubType of following COM types:
''' Font2
''' ResultTypes:
''' MsoTextUnderline
''' </remarks>
<Export(GetType(IElementResolver))> _
Public Class UnderlineStyleResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the only action, so Font2 is the only subject this resolver can handle.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_font2 As New action_font2_underlinestyle(0)
        _actions.Add(action_font2)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "UnderlineStyle"
        End Get
    End Property

    ''' <summary>
    ''' A single id rather than a comma list, since only one subject type and one result type are
    ''' handled.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTextUnderlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.underlinestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "underlinestyle"
        End Get
    End Property


    ''' <summary>
    ''' The action's name string is the subject "font2", not the member it accesses.
    ''' </summary>
    Class action_font2_underlinestyle
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTextUnderlineTypeType.Id)
        End Sub

        ''' <summary>
        ''' Matches only a previous result with the Font2 wrapper id. accessor.prev and its result
        ''' must already be set.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target = accessor.prev.result.Obj
                ' Late-bound write. A value the object rejects raises here, before resolved is
                ' set.
                target.UnderlineStyle = val
                'since Previous is a place (container), return previous result for later setting value wont do anything TypeId and Result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim lateResult = target.UnderlineStyle
                ' Wraps the raw UnderlineStyle value as the declared result type,
                ' OfficeMsoTextUnderlineTypeType.
                accessor.result = OfficeMsoTextUnderlineTypeType.Result(lateResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
