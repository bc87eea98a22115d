' Lets scripts read the DisplayUnitLabel of a chart axis object as a display unit label element.
' The class is exported through MEF as an IElementResolver, and it registers one action. CanHandle
' accepts only axis-typed previous results. Execute reads the property without any write branch,
' and the overrides repeat the axis and label type ids used by the action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayUnitLabelResolver
    Inherits AbstractExcelResolver

#Region "MEF Export"
    Protected Overrides Sub InitializeMetadata()
        Dim action_display_unit_label As New action_axis_displayunitlabel(ResolverActionAttributes.None)
        ' Registers the sole action in the inherited _actions collection.
        _actions.Add(action_display_unit_label)
    End Sub
#End Region

#Region "actions"
    Public Class action_axis_displayunitlabel
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id is the axis type and the result id is the display unit label type,
            ' the same ids SubjectTypeIds and ResultTypeIds return.
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelDisplayUnitLabelType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Previous results of any other type make CanHandle return False.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue is not consulted here, so every call reads the axis's
            ' DisplayUnitLabel.
            Dim v = accessor.prev.result.Obj.DisplayUnitLabel
            ' The label object is wrapped with ExcelDisplayUnitLabelType.Result, so the next
            ' element in a chain works on the label instead of the axis.
            accessor.result = ExcelDisplayUnitLabelType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region "overrides"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayUnitLabel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelDisplayUnitLabelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Resolver id, also returned by TypeId.
            Return "excel.displayunitlabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayunitlabel"
        End Get
    End Property

#End Region

End Class
