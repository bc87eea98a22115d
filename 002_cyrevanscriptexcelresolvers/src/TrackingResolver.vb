' Lets scripts read and assign the numeric Tracking member of an Excel text effect format. MEF
' exports the class as an IElementResolver, and InitializeMetadata adds one action. That action
' accepts an element only after a text-effect-format result. It then either writes the script's
' double value into Tracking or reads Tracking back as a DoubleType result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TrackingResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_texteffectformat_tracking = New action_texteffectformat_tracking(0)
        _actions.Add(action_texteffectformat_tracking)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Tracking"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' DoubleType here matches the DoubleVal used for writes and the DoubleType.Result used
            ' for reads.
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.tracking"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "tracking"
        End Get
    End Property

    Public Class action_texteffectformat_tracking : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only ExcelTextEffectFormatType.Id passes. For example, a range result returns False.
            If (accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' Unlike the Boolean resolvers, the double is assigned straight from DoubleVal,
                ' without ScriptUtils.UndoubleQuotes.
                Dim valueAny = accessor.value.DoubleVal
                Dim objpart = accessor.prev.result.Obj
                objpart.Tracking = valueAny
                ' A set yields the text-effect-format wrapper rather than the number that was
                ' assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objpart = (accessor.prev.result.Obj)
                Dim obj = objpart.Tracking
                ' A get wraps the current Tracking value as a DoubleType result.
                accessor.result = DoubleType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
