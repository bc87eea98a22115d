' Exposes msoTriStateMixed as an integer constant on subjects typed OfficeMsoTriStateType. When it
' is accessed without parameters, the one action yields the integer -2 and records it on the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoTriStateMixedResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Member marks this registration, as in each sibling tri-state constant.
        Dim action As New action_noparam(ResolverActionAttributes.Member)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTriStateMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This subject type equals the result type of MsoTriStateResolver.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id extends office.msotristate with the lowercase constant name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msotristate.msotristatemixed"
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
            ' Passes the subject id and then the result id, matching the two properties of the
            ' outer class.
            MyBase.New("noparam", attributes, OfficeMsoTriStateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action accepts only the bare name without arguments.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' -2 is also the value msoVerticalAnchorMixed yields, under the vertical-anchor
            ' subject type; the two share the integer but have different Ids.
            Dim res As Result = IntegerType.Result(-2)
            ' The result is kept on the accessor, which is flagged resolved, and the same object
            ' is returned.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
