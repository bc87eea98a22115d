' Defines xlSummaryAbove, a constant member of ExcelXlSummaryRowType that evaluates to the integer
' 0 when accessed with no arguments. Its IElementResolver export lets MEF discover it, and
' InitializeMetadata adds one action marked ResolverActionAttributes.Constant. CanHandle accepts
' the access only when Has0Params is true, and Execute creates the IntegerType result, sets it on
' the accessor and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSummaryAboveResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the row type from XlSummaryRowResolver; the result id here and in
            ' ResultTypeIds is IntegerType.Id.
            MyBase.New("noparam", attributes, [ExcelXlSummaryRowType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument list makes this check fail.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Returns 0, against 1 for xlSummaryBelow on the same subject.
            Dim r As Result = IntegerType.Result(0)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSummaryAbove"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlSummaryRowType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' The parent id excel.xlsummaryrow plus the lowercase constant name.
            Return "excel.xlsummaryrow.xlsummaryabove"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#End Region
End Class
