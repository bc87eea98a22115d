' Reads the PresetGradientType value from values whose type id is ExcelFillFormatType.Id. The
' resolver class provides fixed metadata and registers one nested action. When the prior chain
' result is a fill format, Execute reads the property through late binding. It returns the value
' as an Office preset-gradient-type result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PresetGradientTypeResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' One action is registered, and it has no special attributes.
        _actions.Add(New action_fillformat_presetgradienttype(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetGradientType"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPresetGradientTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.presetgradienttype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "presetgradienttype"
        End Get
    End Property

    Class action_fillformat_presetgradienttype
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared result id is the Office preset-gradient-type id, the same id used for
            ' the third PresetGradient parameter.
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeMsoPresetGradientTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action is taken only when the previous step produced a fill format.
            Return (accessor.prev.result.TypeId = ExcelFillFormatType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute ignores accessor.isSettingValue, so every call is a read.
            Dim h = accessor.prev.result.Obj

            ' The property is fetched by name at run time from the wrapped fill format.
            Dim value = h.PresetGradientType
            ' The raw value is wrapped with OfficeMsoPresetGradientTypeType.Result to match
            ' ResultTypeIds.
            accessor.result = OfficeMsoPresetGradientTypeType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
