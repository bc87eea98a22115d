' Supplies the one constant shown for the combo-style type. A parameterless element whose subject
' is the value produced by MsoComboStyleResolver resolves to the integer 0. The class is exported
' through MEF as an IElementResolver, and its single action is flagged Constant.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoComboNormalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant is the flag used by every integer member in this document, while the type
        ' resolvers use None.
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoComboNormal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoComboStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msocombostyle.msocombonormal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This resolver shares the "constant" image key with the other enumeration members
            ' instead of having its own.
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoComboStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps the fixed number, so each call yields 0 whatever the scope
            ' or context.
            Dim result = IntegerType.Result(0)
            accessor.Result = result
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
