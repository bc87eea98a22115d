' Lets scripts read or set ShowSeriesName on either a single chart data label or a data label
' collection, and returns a Boolean when it is read. Two actions are registered, one for each
' subject type. Each action checks the type id of the preceding result in CanHandle before it
' runs. Both share the same Execute logic: a read wraps the property value in a Boolean result,
' and a write assigns the converted value and passes the original subject on as the result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice
Imports namei = cyrevan.core.Name

''' <summary>
''' 显示或设置是否显示数据系列的名称。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowSeriesNameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Both actions are created with attributes 0, and together they cover the two subject
        ' types that SubjectTypeIds lists.
        Dim action_datalabel = New action_datalabel_showseriesname(0)
        _actions.Add(action_datalabel)
        Dim action_datalabels = New action_datalabels_showseriesname(0)
        _actions.Add(action_datalabels)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowSeriesName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject list is the data label id, a comma and then the data labels id, with no
            ' spaces. It follows the same order in which the two actions are added to _actions.
            Return ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showseriesname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showseriesname"
        End Get
    End Property

    ''' <summary>
    ''' 呈现为文字的 ShowSeriesName 。
    ''' </summary>
    Public Class action_datalabel_showseriesname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' Only a result typed as a single data label is accepted here, while the collection
            ' type is left to the other action.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The assigned value is produced by BooleanVal, passed through
                ' ScriptUtils.UndoubleQuotes and stored as a String before being written to
                ' ShowSeriesName.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal())
                Dim xvalue = accessor.prev.result.Obj
                xvalue.ShowSeriesName = value
                ' Keeping the previous result means that a step after an assignment still works on
                ' the data label, not on a Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xvalue = accessor.prev.result.Obj
                Dim r = xvalue.ShowSeriesName
                ' Whatever the property returns is wrapped as a Boolean result, so a reading of
                ' True becomes BooleanType.Result(True).
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' 呈现为文字的 ShowSeriesName 。
    ''' </summary>
    Public Class action_datalabels_showseriesname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' Matches the collection type id only.
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal())
                Dim xvalue = accessor.prev.result.Obj
                xvalue.ShowSeriesName = value
                ' As in the single-label action, the collection stays the current result after a
                ' write so that the chain can continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xvalue = accessor.prev.result.Obj
                Dim r = xvalue.ShowSeriesName
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
