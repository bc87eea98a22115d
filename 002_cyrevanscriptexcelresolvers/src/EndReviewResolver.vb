Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

''' <summary>
''' Exported through MEF as IElementResolver, like the other resolvers in this namespace.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndReviewResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Ends review on a workbook handed on by the previous step and gives back an empty result. The
    ''' single action registered here accepts a step only when the previous result carries the
    ''' workbook type id. Its Execute then calls EndReview on that result's object, stores the empty
    ''' result on the accessor and marks it resolved. The resolver's subject and result type
    ''' properties repeat the workbook and empty type ids given to the action's constructor, so the
    ''' two must stay in step.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' excel.workbook.endreview
        Dim action_workbook_endreview = New action_workbook_endreview(ResolverActionAttributes.None)
        _actions.Add(action_workbook_endreview)

    End Sub

    Public Class action_workbook_endreview
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is a workbook. EndReview returns nothing, hence EmptyType.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Handles only a workbook from the previous step.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            ' Any other previous type id is declined here.
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No type check is made on this object, so Execute relies on CanHandle having passed
            ' first.
            Dim sval = accessor.prev.result.Obj
            sval.EndReview()
            ' An empty result marks the step as resolved, since EndReview returns nothing.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndReview"
        End Get
    End Property

    ''' <summary>
    ''' Keep this equal to the subject type id given in the action's constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this shared value, so it is available without an instance.
            Return "excel.endreview"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endreview"
        End Get
    End Property

End Class
