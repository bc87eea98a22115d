' Provides the constant member xlXmlLoadPromptUser on the XmlLoadOption type. A parameterless
' access on a subject tagged ExcelXlXmlLoadOptionType.Id resolves to the integer 0.
' InitializeMetadata adds one action flagged DefaultMember. Its Execute puts the integer Result on
' the accessor, marks it resolved and returns it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlXmlLoadPromptUserResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.DefaultMember)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlXmlLoadPromptUser"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Matches only subjects produced by XlXmlLoadOptionResolver, which carry this type id.
            Return ExcelXlXmlLoadOptionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The parent type id followed by the member name, following the pattern used by the
            ' yes/no/guess constants.
            Return "excel.xlxmlloadoption.xlxmlloadpromptuser"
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
            ' The subject type id comes before the result type id, mirroring SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlXmlLoadOptionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Parameters are refused, so only a bare reference reaches Execute.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Always the integer 0, tagged with the integer type id and unaffected by scope or
            ' context.
            Dim o As Result = IntegerType.Result(0)

            accessor.result = o
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
