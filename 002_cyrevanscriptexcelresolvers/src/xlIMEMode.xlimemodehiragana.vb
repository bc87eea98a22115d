' Resolves the xlIMEModeHiragana constant to the integer 4 when the subject is the XlIMEMode type.
' It is exported over MEF as an IElementResolver, and InitializeMetadata adds its one
' Constant-flagged action. The action is chosen only for uses without parameters. Its Execute then
' writes an integer Result to the accessor and marks it resolved. The subject id links the
' constant to the output of XlIMEModeResolver.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlIMEModeHiraganaResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant here mirrors the other xlIMEMode constants and the "constant" image key.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIMEModeHiragana"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlIMEModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id extends excel.xlimemode; TypeId returns this same value.
            Return "excel.xlimemode.xlimemodehiragana"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids restate SubjectTypeIds and ResultTypeIds, and both places must keep
            ' matching.
            MyBase.New("noparam", attributes, ExcelXlIMEModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' If the accessor carries parameters, this returns False and the action is skipped.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The fixed integer is 4. It is written to accessor.result with resolved set, then
            ' returned from the accessor.
            Dim result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
