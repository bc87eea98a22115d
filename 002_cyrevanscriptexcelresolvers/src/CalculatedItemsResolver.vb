' Gives scripts the CalculatedItems collection of a pivot field. The resolver is a collection
' resolver exported through MEF, and it registers one action in InitializeMetadata. That action
' accepts a step only when the previous result carries the pivot field type id. It reads
' CalculatedItems from the field and wraps it under the calculated-items collection type, so
' further steps can work on it. No assignment branch exists.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculatedItemsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_calculateditems = New action_pivotfield_calculateditems(Nothing)
        _actions.Add(action_pivotfield_calculateditems)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculatedItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCalculatedItemsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculateditems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculateditems"
        End Get
    End Property
    Public Class action_pivotfield_calculateditems
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids given here match the enclosing resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelCalculatedItemsType.Id)
        End Sub

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            Dim calculatedItems = [object].CalculatedItems
            ' Wrapping under ExcelCalculatedItemsType rather than ObjectType gives the next step a
            ' specific type id to match on.
            accessor.result = ExcelCalculatedItemsType.Result(calculatedItems)
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then Return True
            Return False
        End Function
    End Class
End Class
