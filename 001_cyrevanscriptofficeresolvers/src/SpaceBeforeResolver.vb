' Lets scripts read and write the SpaceBefore value of a ParagraphFormat2 object as a Double. The
' class is exported through MEF as an IElementResolver, and InitializeMetadata registers one
' action. That action's CanHandle accepts only a preceding ParagraphFormat2 result. Its Execute
' branches on isSettingValue and always finishes by setting accessor.result and accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SpaceBeforeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_paragraphformat2_spacebefore = New action_paragraphformat2_spacebefore(Nothing)
        _actions.Add(action_paragraphformat2_spacebefore)

    End Sub

    Public Class action_paragraphformat2_spacebefore
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key, subject type and result type match those of the SpaceAfter action, and only
            ' the property touched differs.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is made on the previous result's type id alone.
            Select Case accessor.prev.result.TypeId
                Case OfficeParagraphFormat2Type.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' DoubleVal provides the number without string handling; for example, a value of
                ' 12 writes 12.0 to SpaceBefore.
                Dim arg1 As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.SpaceBefore = arg1
                ' The element then resolves to the ParagraphFormat2 subject, not to the number
                ' written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.SpaceBefore
                    ' A read returns the property value wrapped by DoubleType.Result.
                    accessor.result = DoubleType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SpaceBefore"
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
            Return "office.spacebefore"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "spacebefore"
        End Get
    End Property
End Class
