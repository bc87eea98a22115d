' Resolves the constant xlEndsWith, attached to the contains-operator subject type, to the integer
' 3. The class is exported through MEF and adds one Constant action. That action accepts only
' argument-free uses. When accepted, it wraps the literal in an IntegerType result, writes it to
' the accessor and flags the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class xlEndsWithResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single action, flagged Constant because Execute reads nothing but its literal.
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlEndsWith"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Attached to the contains-operator subject type, so the name is resolved within that
            ' group.
            Return ExcelXlContainsOperatorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the contains-operator group prefix plus the lowercased name.
            Return "excel.xlcontainsoperator.xlendswith"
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
            MyBase.New("noparam", attributes, ExcelXlContainsOperatorType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Argument-free uses only; with arguments this action does not handle the name.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' An accepted use yields an IntegerType result holding 3.
            Dim Value As Integer = 3

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            ' result is set before resolved so the accessor is never resolved with no result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
