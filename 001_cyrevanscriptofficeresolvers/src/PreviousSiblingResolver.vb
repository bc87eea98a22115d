' Moves from a custom XML node to its previous sibling, and is exported through MEF as an
' IElementResolver. Subject and result are both OfficeCustomXMLNodeType, so the output of one
' PreviousSibling step can feed another, letting a script walk backwards along the siblings. The
' single action checks the previous result's type id in CanHandle and reads PreviousSibling in
' Execute.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class PreviousSiblingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlnode_previoussibling as New action_customxmlnode_previoussibling(0)
        _actions.Add(action_customxmlnode_previoussibling)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PreviousSibling"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Same id as SubjectTypeIds, because the step returns a node of the kind it consumes.
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.previoussibling"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PreviousSiblingResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "previoussibling"
        End Get
    End Property

    Public Class action_customxmlnode_previoussibling
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes,OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a custom XML node as the previous result.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Read-only: isSettingValue is not consulted. The sibling is wrapped with
        ''' OfficeCustomXMLNodeType.Result, so its type id again satisfies CanHandle for a following
        ''' PreviousSibling step.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim cur_value = .PreviousSibling
                accessor.result = OfficeCustomXMLNodeType.Result(cur_value)
                accessor.resolved = True
            End With
            Return accessor.result

        End Function
    End Class

End Class
