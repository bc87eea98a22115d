' Adds SetPresetCamera to scripts for values whose type id is ExcelThreeDFormatType.Id.
' InitializeMetadata registers one action with a single parameter, typed by an enum type id from
' the cyrevan.script.office namespace. CanHandle matches on the previous result's type id. Execute
' parses the one accessor parameter and passes it by late binding to SetPresetCamera on the
' wrapped object, then resolves the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetPresetCameraResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_threedformat_setpresetcamera = New action_threedformat_setpresetcamera(Nothing)
        ' The parameter's type id comes from the office script namespace rather than the Excel
        ' types used for the subject.
        Dim param_PresetCamera_action_threedformat_setpresetcamera = New ElementResolverParameter("PresetCamera", cyrevan.script.office.OfficeMsoPresetCameraType.Id, False)
        action_threedformat_setpresetcamera.Add(param_PresetCamera_action_threedformat_setpresetcamera)
        _actions.Add(action_threedformat_setpresetcamera)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetPresetCamera"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setpresetcamera"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setpresetcamera"
        End Get
    End Property

    Public Class action_threedformat_setpresetcamera
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding element's result is compared; the resolver, scope
            ' and context are unused.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The parsed PresetCamera value is handed to the late-bound call as it is, with no check
        ''' against the declared enum type id.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj

            ' Parameters
            Dim PresetCamera_param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' do it
            result.SetPresetCamera(PresetCamera_param_1)


            ' return empty
            accessor.result = EmptyType.Result()
            ' The 3D format object is not returned; the caller receives the empty result with the
            ' accessor marked resolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
