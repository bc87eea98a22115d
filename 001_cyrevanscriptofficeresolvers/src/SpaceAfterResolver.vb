' Lets scripts read and write the SpaceAfter value of a ParagraphFormat2 object as a Double. The
' class is exported through MEF as an IElementResolver, and InitializeMetadata registers one
' action. That action's CanHandle accepts only a preceding ParagraphFormat2 result. Its Execute
' writes accessor.value.DoubleVal into the property or reads the property back as a Double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SpaceAfterResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_paragraphformat2_spaceafter = New action_paragraphformat2_spaceafter(Nothing)
        _actions.Add(action_paragraphformat2_spaceafter)

    End Sub

    Public Class action_paragraphformat2_spaceafter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives ParagraphFormat2 as the subject type id and Double as the result
            ' type id.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any previous result that is not ParagraphFormat2 makes this action decline.
            Select Case accessor.prev.result.TypeId
                Case OfficeParagraphFormat2Type.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the string resolvers, this one does no quote handling. The number comes
                ' straight from DoubleVal; for example, assigning 6 writes 6.0.
                Dim arg1 As Double = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.SpaceAfter = arg1
                ' In that example the element resolves to the paragraph format object, not to 6.0.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.SpaceAfter
                    ' A read wraps the current SpaceAfter value through DoubleType.Result.
                    accessor.result = DoubleType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SpaceAfter"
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
            Return "office.spaceafter"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "spaceafter"
        End Get
    End Property
End Class
