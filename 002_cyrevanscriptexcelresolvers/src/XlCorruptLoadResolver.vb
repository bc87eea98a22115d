' Resolves the name XlCorruptLoad on the Excel subject type into a value typed as the corrupt-load
' type. The argument-free action returns a Result carrying only that type id. The id matches the
' subject type of xlNormalLoad, xlRepairFile and xlExtractData, joining those constants to this
' group.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "xlCorruptLoad"
<Export(GetType(IElementResolver))>
Public Class XlCorruptLoadResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses None rather than Constant, as the other group resolvers do.
        Dim act As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlCorruptLoad"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCorruptLoadType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcorruptload"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcorruptload"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds; keep both places
            ' in step.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCorruptLoadType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is filled in, so the result marks a type and holds no integer.
            Dim res As New Result
            res.TypeId = ExcelXlCorruptLoadType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
