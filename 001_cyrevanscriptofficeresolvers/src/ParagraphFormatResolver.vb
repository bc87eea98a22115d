' Adds a script element named ParagraphFormat that maps a TextRange2 value to its paragraph
' format. InitializeMetadata registers one action. When a chain reaches this element, that
' action's CanHandle checks that the previous step produced a TextRange2 result. Execute then
' reads ParagraphFormat from that result's object and wraps it with the ParagraphFormat2 result
' type, so later steps can resolve against it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF exports the class as an IElementResolver, so a composition container can discover it with
''' the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ParagraphFormatResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_textrange2_paragraphformat = New action_textrange2_paragraphformat(0)
        _actions.Add(action_textrange2_paragraphformat)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ParagraphFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.paragraphformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "paragraphformat"
        End Get
    End Property

    Public Class action_textrange2_paragraphformat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeParagraphFormat2Type.Id)
        End Sub

        ''' <summary>
        ''' The match depends only on the type id of the preceding result; the resolver, scope and
        ''' context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj_subject = accessor.prev.result.Obj
            Dim obj_result = obj_subject.ParagraphFormat
            ' The raw object is wrapped by OfficeParagraphFormat2Type.Result so the next step sees
            ' a result tagged with that type id.
            accessor.result = OfficeParagraphFormat2Type.Result(obj_result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
