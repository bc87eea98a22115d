' Lets a script clear the label filters of an Excel pivot field, using a single action and an MEF
' export as IElementResolver. The action accepts an element only when the previous result's type
' id is exactly ExcelPivotFieldType.Id. It calls ClearLabelFilters late-bound on the wrapped
' object and keeps no return value, so it stores an EmptyType result and marks the accessor
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ClearLabelFiltersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_clearlabelfilters = New action_pivotfield_clearlabelfilters(0)
        _actions.Add(action_pivotfield_clearlabelfilters)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ClearLabelFilters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' EmptyType rather than ObjectType, because the action discards whatever the COM call returns.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearlabelfilters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearlabelfilters"
        End Get
    End Property

    ''' <summary>
    ''' Passes the key "pivotfield", the subject ExcelPivotFieldType.Id and EmptyType.Id as the
    ''' result id to the base constructor.
    ''' </summary>
    Public Class action_pivotfield_clearlabelfilters
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Any exception from the late-bound ClearLabelFilters call propagates before result or
        ''' resolved is set.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim comObject As Object = accessor.prev.result.Obj
            comObject.ClearLabelFilters()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
