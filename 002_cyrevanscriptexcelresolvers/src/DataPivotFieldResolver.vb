' Gives scripts read access to the DataPivotField member of a pivot table. MEF exports the class
' as an IElementResolver, and InitializeMetadata registers one action. That action's CanHandle
' admits a step only when the previous result's TypeId equals the pivot table type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataPivotFieldResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_pivottable_datapivotfield As New action_pivottable_datapivotfield(ResolverActionAttributes.None)
        _actions.Add(action_pivottable_datapivotfield)

    End Sub

    Public Class action_pivottable_datapivotfield
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two type ids mirror SubjectTypeIds and ResultTypeIds, pairing a pivot table
            ' subject with a pivot field result.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute never consults isSettingValue, so every call reads DataPivotField through late
        ''' binding and wraps it as a pivot field result. Further steps can then chain on the
        ''' returned field.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim value As Object = obj.DataPivotField
            accessor.result = ExcelPivotFieldType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataPivotField"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Shared Id lets other code refer to this resolver's type id without an instance, and
    ''' TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.datapivotfield"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DataPivotFieldResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datapivotfield"
        End Get
    End Property

End Class
