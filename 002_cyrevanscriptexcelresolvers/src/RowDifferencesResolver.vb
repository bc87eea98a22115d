' Maps a RowDifferences call on an Excel range to another range. InitializeMetadata registers one
' action with a Comparison parameter typed as a general object. Execute parses param1, passes it
' to RowDifferences on the range held by the previous result, and wraps whatever comes back with
' the range type id. Because the subject and the result are both ranges, the output can feed a
' further range step in the same chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowDifferencesResolver
    Inherits AbstractExcelCollectionResolver
#Region " metadata "

    Public Class action_range_rowdifferences
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids are both the range id.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim env = accessor.prev.result.Obj
            ' Comparison is declared with ObjectType.Id, so the parsed value goes to the range
            ' with no type check in this method.
            Dim Comparison = ParseAccessorParam(accessor.param1)

            Dim ret = env.RowDifferences(Comparison)

            ' The returned object is tagged as a range without being checked here.
            accessor.result = ExcelRangeType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_range_rowdifferences = Nothing

        x = New action_range_rowdifferences(Nothing)
        x.Add(New ElementResolverParameter("Comparison", ObjectType.Id, False))
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowDifferences"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowdifferences"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowdifferences"
        End Get
    End Property
#End Region

End Class
