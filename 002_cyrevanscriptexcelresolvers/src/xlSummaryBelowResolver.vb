' Supplies xlSummaryBelow, which resolves with no arguments on an ExcelXlSummaryRowType subject to
' the integer 1. The class is exported to MEF as an IElementResolver, and in InitializeMetadata it
' registers one action carrying the Constant attribute. The action's CanHandle gates on
' Has0Params, and its Execute assigns the IntegerType result to the accessor, marks it resolved
' and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSummaryBelowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids match SubjectTypeIds and ResultTypeIds, so change them as a
            ' pair.
            MyBase.New("noparam", attributes, [ExcelXlSummaryRowType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Example: xlSummaryBelow gives 1, and xlSummaryAbove gives 0.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSummaryBelow"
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
            ' Sits under the parent id excel.xlsummaryrow.
            Return "excel.xlsummaryrow.xlsummarybelow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId reuses the shared Id, so the two never disagree.
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A generic constant image key.
            Return "constant"
        End Get
    End Property

#End Region
End Class
