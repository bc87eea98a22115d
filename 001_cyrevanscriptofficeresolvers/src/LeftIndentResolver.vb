' Lets scripts read and assign a paragraph format's LeftIndent as a double. InitializeMetadata
' registers one action for ParagraphFormat2 subjects, and CanHandle claims steps whose previous
' result has that type id. Execute checks accessor.isSettingValue. A set writes DoubleVal into
' LeftIndent and keeps the paragraph format as the result. A read wraps the current indent as a
' Double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get ParagraphFormat LeftIndent
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LeftIndentResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'paragraphformat2
        '[leftindent]
        '[leftindent=obj]
        Dim action_paragraphformat2_leftindent _
            = New action_paragraphformat2_leftindent(ResolverActionAttributes.None)
        ' Registered without parameters; the read and assignment forms share this action.
        _actions.Add(action_paragraphformat2_leftindent)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LeftIndent"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.leftindent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "leftindent"
        End Get
    End Property

    Public Class action_paragraphformat2_leftindent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the paragraphformat2 action name to the ParagraphFormat2 subject type and the
            ' Double result type.
            MyBase.New("paragraphformat2", attributes,
                OfficeParagraphFormat2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Matching uses the previous result's type id only; the scope and context arguments
            ' play no part.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id _
            Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The assigned value is taken as DoubleVal, so an indent of 12 is written as 12.0
                ' with no unit conversion here.
                Dim value = accessor.value.DoubleVal
                Dim subject = accessor.prev.result.Obj
                subject.LeftIndent = value
                ' After a set the step resolves to the paragraph format object, not to the number
                ' just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.LeftIndent
                ' Reading wraps LeftIndent as a Double result, matching ResultTypeIds.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class
