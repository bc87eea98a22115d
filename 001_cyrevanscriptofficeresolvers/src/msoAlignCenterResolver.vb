' Supplies a fixed integer: used with no parameters on an OfficeMsoParagraphAlignmentType subject,
' it resolves to an IntegerType Result holding 2. The MEF export registers the class as an
' IElementResolver. InitializeMetadata adds its single action, flagged Modifier. CanHandle rejects
' any call with parameters, and Execute stores the integer Result on the accessor and marks it
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoAlignCenterResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoAlignCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoParagraphAlignmentType.Id
        End Get
    End Property

    ''' <summary>
    ''' Dotted lowercase key ending in this constant's name; TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoparagraphalignment.msoaligncenter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The shared "constant" image key, which is the same for every value resolver in this document
    ''' rather than one per name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoParagraphAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is fixed: every zero-argument use yields IntegerType.Result(2), whatever
            ' the scope, context or subject instance.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
