' Exposes a pivot table's CalculatedFields collection to scripts. Unlike the property resolvers,
' it derives from AbstractExcelCollectionResolver. Its single action turns a pivot-table result
' into a result typed as the calculated-fields collection, so later steps can resolve members
' against that collection type. The action only reads and has no assignment branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculatedFieldsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_calculatedfields = New action_pivottable_calculatedfields(Nothing)
        _actions.Add(action_pivottable_calculatedfields)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculatedFields"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result type is the collection type id, so resolvers whose CanHandle checks for that id
    ''' can accept the next step in a chain.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCalculatedFieldsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculatedfields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculatedfields"
        End Get
    End Property
    Public Class action_pivottable_calculatedfields
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelCalculatedFieldsType.Id)
        End Sub

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            Dim calculatedFields = [object].CalculatedFields
            accessor.result = ExcelCalculatedFieldsType.Result(calculatedFields)
            accessor.resolved = True
            Return accessor.result
        End Function
        ''' <summary>
        ''' Matching depends only on the previous result's type id: any value other than the pivot
        ''' table id returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function
    End Class
End Class
