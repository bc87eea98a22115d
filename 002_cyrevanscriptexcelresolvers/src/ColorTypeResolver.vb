' Gets or sets ColorType on graphics and picture formats, and is exported via MEF as an
' IElementResolver. Two nested actions are registered, one per subject type id, and CanHandle
' picks the one whose id matches the previous result. Execute branches on accessor.isSettingValue.
' A read wraps the current ColorType as an Office picture-color-type result, while a write assigns
' the new value and keeps the previous result as the step's result. The class derives from
' AbstractExcelResolver rather than AbstractExcelCollectionResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ColorTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_graphic_colortype As New action_graphic_colortype(Nothing)
        _actions.Add(action_graphic_colortype)
        Dim action_pictureformat_colortype As New action_pictureformat_colortype(Nothing)
        _actions.Add(action_pictureformat_colortype)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColorType"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelGraphicType.Id & "," & ExcelPictureFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type comes from the office namespace rather than the Excel one, so reads
            ' yield an Office picture-color-type value.
            Return cyrevan.script.office.OfficeMsoPictureColorTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.colortype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "colortype"
        End Get
    End Property
    Public Class action_graphic_colortype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, cyrevan.script.office.OfficeMsoPictureColorTypeType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelGraphicType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' On the assignment path, the value to store comes from accessor.value, not from a
            ' parameter.
            If accessor.isSettingValue Then

                ' No check is made on the value here; whatever UndoubleQuotes returns is assigned
                ' directly to ColorType.
                Dim strparam_value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prev_obj = accessor.prev.result.Obj
                prev_obj.ColorType = strparam_value
                ' After a write, the expression's value stays the graphic itself rather than the
                ' assigned color type.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev_obj = accessor.prev.result.Obj
                Dim obj = prev_obj.ColorType
                ' Reads leave the object unchanged and replace the step's result with the color
                ' type value.
                accessor.result = cyrevan.script.office.OfficeMsoPictureColorTypeType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function
    End Class
    Public Class action_pictureformat_colortype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pictureformat", attributes, ExcelPictureFormatType.Id, cyrevan.script.office.OfficeMsoPictureColorTypeType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only picture-format results; a graphic result goes to the action above.
            If accessor.prev.result.TypeId = ExcelPictureFormatType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then

                Dim strparam_value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prev_obj = accessor.prev.result.Obj
                prev_obj.ColorType = strparam_value
                ' As in the graphic action, a write returns the picture format, so the assigned
                ' value is not what the step yields.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev_obj = accessor.prev.result.Obj
                Dim obj = prev_obj.ColorType
                accessor.result = cyrevan.script.office.OfficeMsoPictureColorTypeType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function
    End Class
End Class
