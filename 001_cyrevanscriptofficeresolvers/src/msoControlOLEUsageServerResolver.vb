' Resolves the Server member of the control OLE usage type to the integer 1, after Neither (0) and
' before Client (2) and Both (3) in this document. It accepts the OLE usage type as its subject,
' and MEF discovers it through the IElementResolver export.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoControlOLEUsageServerResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is added to the inherited _actions list with the Constant flag shared by all
        ' integer members here.
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoControlOLEUsageServer"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoControlOLEUsageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id combines MsoControlOLEUsageResolver.Id with ".msocontrololeusageserver".
            Return "office.msocontrololeusage.msocontrololeusageserver"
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

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoControlOLEUsageType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the parameterless form is accepted.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The scope and context arguments are unused, so each accepted call produces 1.
            Dim result = IntegerType.Result(1)
            accessor.Result = result
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
