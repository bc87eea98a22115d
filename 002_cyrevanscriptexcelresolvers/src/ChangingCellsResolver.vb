' Exposes a scenario's ChangingCells value to scripts as an Excel range. The resolver derives from
' the collection base class and registers one scenario action that takes no parameters. CanHandle
' accepts the step when the previous result carries the scenario type id. Execute reads
' ChangingCells from the scenario and wraps it as a range result for subsequent steps.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ChangingCellsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' No parameters are added, because Execute reads ChangingCells as a property rather than
    ''' calling it with arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_scenario_changingcells(0)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangingCells"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelScenarioType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.changingcells"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changingcells"
        End Get
    End Property

    Public Class action_scenario_changingcells
        Inherits ElementResolverAction
        ''' <summary>
        ''' The action declares scenario as its input type and range as its output type, the same
        ''' ids the resolver reports through SubjectTypeIds and ResultTypeIds.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The value read from the scenario is wrapped as a range result, so later steps see it
        ''' with the range type id instead of the scenario's.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim vp_ = subject.ChangingCells
            accessor.result = ExcelRangeType.Result(vp_)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
