' Gives the Neither member of the control OLE usage type the integer 0. That is the lowest of the
' four OLE usage values in this document, which rise through Server 1 and Client 2 to Both 3. The
' class is an MEF-exported IElementResolver with one Constant action that accepts only the
' parameterless form on a subject of the OLE usage type.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoControlOLEUsageNeitherResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoControlOLEUsageNeither"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This binds the member to MsoControlOLEUsageResolver's result type, not to
            ' OfficeType.
            Return OfficeMsoControlOLEUsageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msocontrololeusage.msocontrololeusageneither"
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
            ' Any parameter count other than zero, as reported by Has0Params, makes the action
            ' inapplicable.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero here is a literal member value, returned on every accepted call.
            Dim result = IntegerType.Result(0)
            accessor.Result = result
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
