' Provides the constant member xlYes on the yes/no/guess type. A parameterless access on a subject
' tagged ExcelXlYesNoGuessType.Id resolves to the integer 1. InitializeMetadata registers one
' DefaultMember action. Its Execute writes the integer Result to the accessor, sets resolved, and
' returns the same object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlYesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.DefaultMember)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlYes"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subjects must carry the yes/no/guess type id produced by XlYesNoGuessResolver.
            Return ExcelXlYesNoGuessType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The parent type id plus the member name, alongside "excel.xlyesnoguess.xlno" and
            ' "excel.xlyesnoguess.xlguess".
            Return "excel.xlyesnoguess.xlyes"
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
            MyBase.New("noparam", attributes, ExcelXlYesNoGuessType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Any access with parameters is refused, so xlYes resolves only as a bare member.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Always the integer 1, wrapped with the integer type id by IntegerType.Result.
            Dim o As Result = IntegerType.Result(1)

            accessor.result = o
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
