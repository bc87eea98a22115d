' Adds an "UnMerge" script element that acts on an Excel range and produces an empty result. MEF
' finds the class through its export. InitializeMetadata registers a single range action. At run
' time that action's CanHandle checks the type of the previous step's result, and Execute calls
' UnMerge on the object that step produced.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

''' <summary>
''' Exported under the IElementResolver contract, so a MEF composition container can pick this
''' resolver up together with the others.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class UnMergeResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "UnMerge"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "excel.unmerge"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "unmerge"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        ' Only one action is registered, and it takes no parameters, so only range results can be
        ' unmerged.
        Dim o = New action_range_unmerge(ResolverActionAttributes.None)
        _actions.Add(o)
    End Sub

    Public Class action_range_unmerge
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the element only when the previous result carries the range type id; for any
            ' other type this action declines.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            Dim cret = accessor.prev.result.Obj

            cret.UnMerge()

            ' The step evaluates to the empty type rather than to the range, which matches the
            ' ResultTypeIds declared above.
            accessor.result = EmptyType.Result()

            ' Marks the element as handled; the same result object is also what the method
            ' returns.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
