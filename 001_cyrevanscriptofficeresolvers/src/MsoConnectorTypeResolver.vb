' Turns a parameterless element on an Office subject into a Result typed as the connector type,
' carrying no number of its own. The Straight, Elbow, Curve and TypeMixed resolvers in this
' document take that type as their subject and return 1, 2, 3 and -2, so script code reaches an
' integer in two resolution steps. Registration goes through the MEF Export and the single action
' built in InitializeMetadata.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class MsoConnectorTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.None) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoConnectorType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoConnectorTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Child ids extend this string, for example office.msoconnectortype.msoconnectorelbow.
            Return "office.msoconnectortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoconnectortype"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoConnectorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As New Result
            ' A new Result is built on every call, so separate resolutions do not share an
            ' instance.
            result.TypeId = OfficeMsoConnectorTypeType.Id
            accessor.Result = result
            accessor.Resolved = True

            Return accessor.Result
        End Function
    End Class
End Class
