' Maps a range to its MergeArea and yields another range, so the script can keep navigating from
' the merged block. Unlike its neighbours, the resolver derives from
' AbstractExcelCollectionResolver. It still registers a single action in InitializeMetadata in the
' same way. The action is read-only and uses the range type id for both subject and result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.resolvers


<Export(GetType(IElementResolver))> _
Public Class MergeAreaResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim range_mergearea = New action_range_mergearea(Nothing)
        _actions.Add(range_mergearea)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MergeArea"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Subject and result share the range type id. The output can therefore feed straight
            ' back into any range action, including this one.
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mergearea"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mergearea"
        End Get
    End Property

    Public Class action_range_mergearea
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged as a range is accepted.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.MergeArea
            ' The value is wrapped as a range result so that range-only CanHandle checks, such as
            ' those in the MergeCells and Merge actions, accept it as the next step.
            accessor.result = ExcelRangeType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
