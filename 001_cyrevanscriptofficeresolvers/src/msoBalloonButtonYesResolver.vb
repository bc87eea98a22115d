' Resolves a script name on the balloon-button-type subject to the fixed integer -3. The outer
' class supplies the lookup metadata: the name, the subject and result type ids, and an image key.
' Its nested action does the evaluation once its zero-argument check passes.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can find it without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBalloonButtonYesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single action flagged Constant is the only form this resolver offers.
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonYes"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonbuttontype.msoballoonbuttonyes"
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
            ' The subject and result ids here mirror SubjectTypeIds and ResultTypeIds above, so
            ' they must change together.
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            _result = IntegerType.Result(-3)

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
