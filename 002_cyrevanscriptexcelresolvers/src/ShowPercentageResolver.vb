' Reads and writes the ShowPercentage flag on two Excel subjects, a single data label and a data
' labels collection, as the resolver "excel.showpercentage". InitializeMetadata adds one action
' per subject type. SubjectTypeIds advertises both types as a comma-separated pair. At run time,
' each action's CanHandle accepts only its own type, so at most one of the two matches a given
' step. Both Execute methods share the same logic: an assignment stores the converted value and
' passes the subject through, while a read returns the flag as a Boolean result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowPercentageResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Both actions are registered with attributes 0 and no parameters; the single label comes
        ' first and the collection second.
        Dim action_showpercentage_datalabel As New action_datalabel_showpercentage(0)
        _actions.Add(action_showpercentage_datalabel)
        Dim action_showpercentage_datalabels As New action_datalabels_showpercentage(0)
        _actions.Add(action_showpercentage_datalabels)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowPercentage"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two ids are joined with a comma, so the string lists the single label type first
            ' and the collection type second, one entry for each action in _actions.
            Return String.Format("{0},{1}", ExcelDataLabelType.Id, ExcelDataLabelsType.Id)
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showpercentage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showpercentage"
        End Get
    End Property


    Public Class action_datalabel_showpercentage
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result whose type id is exactly the single data label id is
            ' accepted; a data labels collection falls to the other action.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' On assignment, the value comes from accessor.value.BooleanVal through
                ' ScriptUtils.UndoubleQuotes and is written to the data label.
                Dim b = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.ShowPercentage = b
                ' After an assignment, the expression evaluates to the data label rather than the
                ' Boolean, so later steps in the chain still act on the label.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowPercentage
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_datalabels_showpercentage
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action accepts the collection type id only, the counterpart of the check in
            ' action_datalabel_showpercentage.
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' This method mirrors the single-label Execute line for line, so any change to how the
        ''' flag is converted or returned needs to be made in both classes.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim b = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.ShowPercentage = b
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowPercentage
                ' A read on the collection returns whatever its ShowPercentage property yields,
                ' wrapped as a Boolean result.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
