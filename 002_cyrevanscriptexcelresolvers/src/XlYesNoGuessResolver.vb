' For a subject of the excel type id, this resolver yields an empty Result tagged with the
' yes/no/guess type id. That Result is the subject on which the xlYes, xlNo and xlGuess resolvers
' work. InitializeMetadata adds one action. The action accepts only a parameterless access, and
' its Execute writes the Result into the accessor and marks it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class XlYesNoGuessResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The single action is registered with no attributes, whereas the constant resolvers
        ' beneath this type register theirs as DefaultMember.
        Dim a1 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlYesNoGuess"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlYesNoGuessType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlyesnoguess"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlyesnoguess"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base receives the action name, its attributes, then the subject and result type
            ' ids, which match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlYesNoGuessType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' An access that carries parameters is refused, so only the bare member name reaches
            ' Execute.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' The Result holds no value, only a type id, so it exists purely as a subject for the
            ' constant members.
            Dim o As New Result
            o.TypeId = ExcelXlYesNoGuessType.Id

            accessor.result = o
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
