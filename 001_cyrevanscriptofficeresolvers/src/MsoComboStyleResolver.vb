' Exposes a script element that, on an Office subject, yields a value typed as the combo-style
' type without any number attached. The msoComboNormal resolver in this document takes that type
' as its subject and returns an integer. The Export attribute lets a MEF composition container
' find the class as an IElementResolver, and InitializeMetadata supplies its one zero-parameter
' action.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class MsoComboStyleResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is registered with ResolverActionAttributes.None, while the integer members
        ' in this document use Constant.
        Dim a0 = New action_noparam(ResolverActionAttributes.None) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoComboStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoComboStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Child ids build on this string: msoComboNormalResolver.Id is this value followed by
            ' ".msocombonormal".
            Return "office.msocombostyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msocombostyle"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoComboStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is set, so no value is attached to the result.
            Dim result As New Result
            result.TypeId = OfficeMsoComboStyleType.Id
            accessor.Result = result
            accessor.Resolved = True

            Return accessor.Result
        End Function
    End Class
End Class
