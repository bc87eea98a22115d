' Provides the Office-level entry for the control OLE usage enumeration. A zero-argument element
' on an Office subject resolves to a valueless Result whose TypeId is the OLE usage type. The
' Neither, Server, Client and Both resolvers in this document accept that type as their subject
' and return 0, 1, 2 and 3.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class MsoControlOLEUsageResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so the zero-parameter form is the only shape this element
        ' supports.
        Dim a0 = New action_noparam(ResolverActionAttributes.None) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoControlOLEUsage"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoControlOLEUsageType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msocontrololeusage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msocontrololeusage"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoControlOLEUsageType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params alone decides whether the action applies; the If expression passes that
            ' boolean through unchanged.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As New Result
            result.TypeId = OfficeMsoControlOLEUsageType.Id
            accessor.Result = result
            ' Resolved is set next to Result, marking the accessor as finished before the same
            ' object is returned.
            accessor.Resolved = True

            Return accessor.Result
        End Function
    End Class
End Class
