' Exposes the BaselineAlignment property of Office ParagraphFormat2 objects as a readable and
' assignable script element, exported through MEF as an IElementResolver. InitializeMetadata
' registers a single action whose CanHandle accepts a step only after a ParagraphFormat2 result.
' Execute branches on isSettingValue. An assignment writes the accessor value into the property
' and keeps the paragraph format as the step result; a read wraps the property as an
' MsoBaselineAlignment result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' BaselineAlignment-property Element resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BaselineAlignmentResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize meta-data
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_paragraphformat2_baselinealignment As New action_paragraphformat2_baselinealignment((0))
        _actions.Add(action_paragraphformat2_baselinealignment)

    End Sub

    ''' <summary>
    ''' Gets Element name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BaselineAlignment"
        End Get
    End Property

    ''' <summary>
    ''' Gets Type Ids of the Subject accepted by this Resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets Result TypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBaselineAlignmentType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets type ID.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.baselinealignment"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Get Image keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "baselinealignment"
        End Get
    End Property

    ''' <summary>
    ''' Define action(s) for paragraphformat2
    ''' </summary>
    Public Class action_paragraphformat2_baselinealignment
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives "paragraphformat2", the attributes, and the same two
            ' type ids that SubjectTypeIds and ResultTypeIds return.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoBaselineAlignmentType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = OfficeParagraphFormat2Type.Id Then Return True

            'This accessor BaselineAlignment cannot handle it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is read through AnyVal and passed through ScriptUtils.UndoubleQuotes,
                ' as the Font2 tri-state setter does. No enum conversion happens here before the
                ' assignment.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.BaselineAlignment = value
                ' After assignment the step yields the ParagraphFormat2 result, so the type id
                ' stays OfficeParagraphFormat2Type.Id rather than the alignment type.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim res = obj.BaselineAlignment
                ' Reads wrap the value with OfficeMsoBaselineAlignmentType.Result, matching
                ' ResultTypeIds.
                accessor.result = OfficeMsoBaselineAlignmentType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function


    End Class

End Class
