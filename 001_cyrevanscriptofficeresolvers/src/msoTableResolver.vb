' Resolves msoTable on a shape type subject to the integer constant 19, and is exported through
' MEF under the IElementResolver contract. InitializeMetadata adds a single action, created with
' attributes 128, to the inherited _actions list. The action runs only when the accessor has zero
' parameters. Execute places the integer Result on the accessor, flags it resolved and returns it
' without consulting scope or context.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoTableResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Initialize resolver actions metadata
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(128)
        _actions.Add(action1)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The shape type id followed by a dot and the lowercased Name.
            Return "office.msoshapetype.msotable"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The parameter count is not checked here; CanHandle alone guards it.
            Dim result As Result = IntegerType.Result(19)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
