' Returns the range of a pivot table including its page fields, exposed to scripts by a resolver
' that MEF exports as an IElementResolver. It derives from AbstractExcelCollectionResolver.
' InitializeMetadata registers one parameterless action. CanHandle accepts a pivot-table
' predecessor, and Execute reads TableRange2 by late binding and wraps it as an Excel range for
' the next chain step.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TableRange2Resolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

#Region "pivottable-tablerange2"
        ' The action takes no parameters and has only a read path; TableRange2 is never assigned
        ' here.
        Dim action_pivottable_tablerange2 As New action_pivottable_tablerange2(0)
        _actions.Add(action_pivottable_tablerange2)
#End Region

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TableRange2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.tablerange2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "tablerange2"
        End Get
    End Property

    Public Class action_pivottable_tablerange2
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance rests only on the pivot-table type id of the previous result.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj

            ' In Excel, TableRange2 extends TableRange1 to include the page-field area, so it can
            ' start above the body range.
            Dim result As Object = subject.TableRange2

            accessor.result = ExcelRangeType.Result(result)
            ' The result is wrapped with ExcelRangeType so later steps resolve against it as a
            ' range; resolved ends this step.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
