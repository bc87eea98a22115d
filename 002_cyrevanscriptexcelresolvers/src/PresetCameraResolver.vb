' Reads the PresetCamera value from values whose type id is ExcelThreeDFormatType.Id and returns
' it as an Office preset-camera result. The resolver class supplies fixed metadata and registers
' one nested action. When the previous chain result is a 3-D format, that action's Execute reads
' the property from the wrapped object through late binding and wraps it with
' OfficeMsoPresetCameraType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PresetCameraResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' One action is registered, and it has no special attributes.
        _actions.Add(New action_threedformat_presetcamera(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetCamera"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPresetCameraType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.presetcamera"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "presetcamera"
        End Get
    End Property

    Class action_threedformat_presetcamera
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id given here is the Office preset-camera type, not Boolean, so the value
            ' is handed on in that type's wrapper.
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoPresetCameraType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action is accepted only when the preceding result is a 3-D format object.
            Return (accessor.prev.result.TypeId = ExcelThreeDFormatType.Id)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has no branch on accessor.isSettingValue; every call takes this read path.
            Dim h = accessor.prev.result.Obj

            ' The property is looked up by name at run time on the wrapped object.
            Dim value = h.PresetCamera
            ' The raw value is wrapped in the preset-camera result type, which matches
            ' ResultTypeIds.
            accessor.result = OfficeMsoPresetCameraType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
