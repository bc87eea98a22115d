' Resolves a Cells member on three subject kinds, ExcelApplicationType, ExcelRangeType and
' ExcelWorksheetType, and always yields an ExcelRangeType result. It derives from
' AbstractExcelCollectionResolver rather than AbstractExcelResolver. InitializeMetadata registers
' one action per subject kind, and each action's CanHandle tests one type id against the previous
' step. All three Execute bodies perform the same late-bound read of Cells on the wrapped object,
' and none accepts an assignment. Because a range result can itself be a subject, range.Cells can
' be chained on its own output.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CellsResolver
Inherits AbstractExcelCollectionResolver


    ''' <summary>
    ''' Actions are added in the order application, range, worksheet, the same order as the ids in
    ''' SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_cells As New action_application_cells(ResolverActionAttributes.None)
        _actions.Add(action_application_cells)
        Dim action_range_cells As New action_range_cells(ResolverActionAttributes.None)
        _actions.Add(action_range_cells)
        Dim action_worksheet_cells As New action_worksheet_cells(ResolverActionAttributes.None)
        _actions.Add(action_worksheet_cells)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Cells"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The ids are joined with commas and no spaces, so three actions give a string of
            ' three ids. ResultTypeIds lists a single id because all three actions return a range.
            Return ExcelApplicationType.Id + "," + ExcelRangeType.Id + "," + ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.cells"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CellsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cells"
        End Get
    End Property

    Public Class action_application_cells
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Applies only when the previous result is typed ExcelApplicationType. The range and
            ' worksheet actions test their own ids, so when the ids differ, at most one action
            ' matches a given step.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' This is a late-bound read: the wrapped object must expose Cells at run time. The
            ' value is wrapped as ExcelRangeType with no further checks.
            Dim retVal As Object = subject.Cells
            accessor.result = ExcelRangeType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_range_cells
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Range subjects land here, including the output of an earlier Cells step.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' The same read applied to a range, so the output is again typed ExcelRangeType and
            ' can feed this action once more.
            Dim retVal As Object = subject.Cells
            accessor.result = ExcelRangeType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_cells
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' The worksheet case has the same body as the other two; only the CanHandle test
            ' differs.
            Dim retVal As Object = subject.Cells
            accessor.result = ExcelRangeType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
