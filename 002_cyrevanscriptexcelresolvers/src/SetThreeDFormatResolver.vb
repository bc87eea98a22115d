' Adds SetThreeDFormat(PresetThreeDFormat) to scripts for values whose type id is
' ExcelThreeDFormatType.Id. InitializeMetadata registers one action with a single parameter typed
' by an office enum type id. CanHandle matches on the previous result's type id. Execute parses
' param1 and passes it by late binding to SetThreeDFormat on the wrapped object, then resolves the
' step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetThreeDFormatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_threedformat_setthreedformat = New action_threedformat_setthreedformat(Nothing)
        ' The single parameter is typed by a preset type id from the cyrevan.script.office
        ' namespace.
        Dim param_PresetThreeDFormat_action_threedformat_setthreedformat = New ElementResolverParameter("PresetThreeDFormat", cyrevan.script.office.OfficeMsoPresetThreeDFormatType.Id, False)
        action_threedformat_setthreedformat.Add(param_PresetThreeDFormat_action_threedformat_setthreedformat)
        _actions.Add(action_threedformat_setthreedformat)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetThreeDFormat"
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
            Return "excel.setthreedformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setthreedformat"
        End Get
    End Property

    Public Class action_threedformat_setthreedformat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the preceding result carrying the 3D format type id.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' result is typed Object, so SetThreeDFormat is bound by name at run time, and the parsed
        ''' preset value is passed without checking its declared type.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj

            ' Parameters
            Dim PresetThreeDFormat_param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' do it
            result.SetThreeDFormat(PresetThreeDFormat_param_1)


            ' return empty
            accessor.result = EmptyType.Result()
            ' The step closes with the empty result rather than the 3D format object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
