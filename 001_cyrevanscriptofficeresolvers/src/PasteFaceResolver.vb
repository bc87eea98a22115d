' Calls PasteFace on an Office command bar button that the previous script element produced, and
' ends with an empty result. The class is exported through MEF as an IElementResolver and
' registers one action in InitializeMetadata. That action's CanHandle accepts the element only
' when the prior result is a command bar button. Its Execute then invokes the button late-bound
' and marks the element as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export under the IElementResolver contract is what lets a composition container find
''' this resolver among the others in the assembly.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PasteFaceResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Default attributes are used; the action is stored in the resolver's action list so
        ' CanHandle and Execute can be reached for this subject type.
        Dim action_commandbarbutton_pasteface As New action_commandbarbutton_pasteface( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_commandbarbutton_pasteface)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PasteFace"
        End Get
    End Property

    ''' <summary>
    ''' The subject type must agree with the id CanHandle compares against; otherwise the resolver
    ''' would advertise a subject its action rejects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.pasteface"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pasteface"
        End Get
    End Property

    Public Class action_commandbarbutton_pasteface
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding element's result is compared; the wrapped object
            ' itself is not examined.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj
            ' sm is typed Object, so PasteFace is bound at run time; a member the object lacks
            ' fails here rather than at compile time.
            sm.PasteFace()

            ' PasteFace gives back nothing to chain on, so an empty result is stored and the
            ' element is flagged resolved before returning it.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
