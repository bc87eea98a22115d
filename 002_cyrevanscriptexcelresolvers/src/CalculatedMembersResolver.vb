' Exposes a pivot table's CalculatedMembers collection to scripts. As with the other collection
' resolvers, the single registered action matches only when the previous result has the pivot
' table type id. It reads CalculatedMembers from that table, returns it typed as the
' calculated-members collection and marks the step resolved. The resolver supports reading only.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculatedMembersResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_calculatedmembers = New action_pivottable_calculatedmembers(Nothing)
        _actions.Add(action_pivottable_calculatedmembers)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculatedMembers"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCalculatedMembersType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id string, also returned by TypeId, so this resolver can be referred to without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculatedmembers"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculatedmembers"
        End Get
    End Property
    Public Class action_pivottable_calculatedmembers
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelCalculatedMembersType.Id)
        End Sub

        ''' <summary>
        ''' Execute uses accessor.prev.result.Obj without checking its type, relying on CanHandle
        ''' having matched the pivot table type id first.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            Dim calculatedMembers = [object].CalculatedMembers
            accessor.result = ExcelCalculatedMembersType.Result(calculatedMembers)
            accessor.resolved = True
            Return accessor.result
        End Function
        ''' <summary>
        ''' Returns False for any previous result whose type id is not the pivot table's, including
        ''' the collection types returned by other resolvers.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function
    End Class
End Class
