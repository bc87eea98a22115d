' Lets a script call ReleaseFocus on a command bars object. The outer class advertises a
' CommandBars subject and an empty result type, and InitializeMetadata registers one action for
' it. CanHandle accepts the element only when the previous result has the command bars type id.
' Execute calls the method late-bound, stores an empty result and marks the element resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under IElementResolver lets a composition container discover the class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ReleaseFocusResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        ' Single action with no attributes and no parameters, because ReleaseFocus is called
        ' without arguments.
        MyClass._actions.Add(New action_commandbars_releasefocus(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReleaseFocus"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.releasefocus"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ReleaseFocusResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "releasefocus"
        End Get
    End Property

    ' Nested Types
    Public Class action_commandbars_releasefocus
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The previous result's type id is the sole test; the other arguments are unused.
            If (accessor.prev.result.TypeId = OfficeCommandBarsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Late-bound call on Object; a failure in the subject propagates before resolved is
            ' set.
            Call subject.ReleaseFocus()

            ' The result is empty rather than the command bars object, matching ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
