' Lets scripts read and assign the HasDisplayUnitLabel flag of an Excel chart axis. The exported
' resolver's InitializeMetadata adds one action, tied to the axis type id and a Boolean result.
' The engine first confirms through CanHandle that the previous step produced an axis. Execute
' then either writes the flag from the accessor's value or returns the current flag as a Boolean
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasDisplayUnitLabelResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasDisplayUnitLabel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasdisplayunitlabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasdisplayunitlabel"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The axis action is the only registration, consistent with the single id in
        ' SubjectTypeIds.
        Dim action_axis_hasdisplayunitlabel As New action_axis_hasdisplayunitlabel(0)
        _actions.Add(action_axis_hasdisplayunitlabel)
    End Sub

    Public Class action_axis_hasdisplayunitlabel
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous result's TypeId equals the axis type id. Any other
            ' value returns False.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' When setting, the property is written and the accessor's result is the axis from the
            ' previous step, so the resolved element is still the axis.
            If accessor.isSettingValue Then
                ' ScriptUtils.UndoubleQuotes is applied to the value's BooleanVal, and the outcome
                ' is what gets assigned.
                Dim argval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasDisplayUnitLabel = argval
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The read branch wraps HasDisplayUnitLabel with BooleanType.Result and marks the
                ' accessor resolved.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.HasDisplayUnitLabel
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
