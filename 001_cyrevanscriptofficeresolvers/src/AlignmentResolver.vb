' Gives scripts read and write access to the Alignment property of an Office ParagraphFormat2
' object. The MEF-exported resolver registers one action, whose CanHandle matches a previous
' result typed as paragraph format 2. Execute then either assigns the incoming value or reads the
' current one. Both paths use late binding on the wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AlignmentResolver


    Inherits AbstractOfficeResolver

    Public Class action_paragraphformat2_alignment
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoParagraphAlignmentType.Id)


        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            ' accessor.isSettingValue decides between assignment and read, so this one action
            ' serves both forms of the property.
            If accessor.isSettingValue Then 'setting 'paragraphformat2.alignment' value

                ' The value is taken from AnyVal and passed through ScriptUtils.UndoubleQuotes. No
                ' conversion to the alignment enumeration happens here, so the late-bound
                ' assignment receives whatever that call returns.
                Dim pval = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim sobj As Object = accessor.prev.result.Obj
                sobj.Alignment = pval
                ' After an assignment the result is the paragraph format object itself, not the
                ' alignment, so the script keeps working on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else    'getting 'paragraphformat2.alignment' value
                Dim sobj As Object = accessor.prev.result.Obj

                Dim pval = sobj.Alignment
                ' A read wraps the raw property value in the alignment type that ResultTypeIds
                ' declares.
                accessor.result = OfficeMsoParagraphAlignmentType.Result(pval)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_paragraphformat2_alignment(ResolverActionAttributes.None)


        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Alignment"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return OfficeMsoParagraphAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.alignment"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "alignment"
        End Get
    End Property

End Class
