' Registers a resolver that adds an AutoCorrect replacement entry from a script.
' InitializeMetadata declares one action taking the text to find and its replacement, both as
' strings. The MEF export makes the class available as an IElementResolver. CanHandle admits the
' step only when the previous result is the AutoCorrect object. Execute reads both arguments in
' declaration order, calls AddReplacement and returns its value as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AddReplacementResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_autocorrect_addreplacement As New action_autocorrect_addreplacement(0)

        ' Execute reads What from param1 and Replacement from param2, so the order of these
        ' declarations must match.
        Dim param_What As New ElementResolverParameter("What", StringType.Id, False)
        action_autocorrect_addreplacement.Add(param_What)

        Dim param_Replacement As New ElementResolverParameter("Replacement", StringType.Id, False)
        action_autocorrect_addreplacement.Add(param_Replacement)

        Me._actions.Add(action_autocorrect_addreplacement)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddReplacement"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is declared only as a generic object, the same type the action's
            ' constructor and Execute use.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addreplacement"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addreplacement"
        End Get
    End Property

    Class action_autocorrect_addreplacement
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim param_What = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_Replacement = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Both arguments are passed without a count check. Whatever AddReplacement returns is
            ' wrapped by ObjectType.Result with no further conversion.
            Dim ret = obj.AddReplacement(param_What, param_Replacement)
            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
