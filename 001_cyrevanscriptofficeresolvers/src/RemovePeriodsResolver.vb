' Lets a script call RemovePeriods on a text range object. The outer class advertises a TextRange2
' subject and an empty result type, and InitializeMetadata registers its one action. CanHandle
' accepts the element only when the previous result has the text range type id. Execute invokes
' RemovePeriods late-bound with no arguments, stores an empty result and marks the element
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under IElementResolver makes the class discoverable by composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RemovePeriodsResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        ' Single action, no attributes and no parameters, matching the argument-free call in
        ' Execute.
        MyClass._actions.Add(New action_textrange2_removeperiods(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RemovePeriods"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.removeperiods"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RemovePeriodsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "removeperiods"
        End Get
    End Property

    ' Nested Types
    Public Class action_textrange2_removeperiods
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested; a null prev would throw before any
            ' check.
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Late-bound call on Object; a subject lacking RemovePeriods fails at run time and the
            ' element stays unresolved.
            Call subject.RemovePeriods()

            ' The stored value is the empty result, not the text range, in line with
            ' ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
