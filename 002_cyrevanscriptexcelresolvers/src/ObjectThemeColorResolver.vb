' Reads or assigns the ObjectThemeColor of an Excel color format through a single "colorformat"
' action. The office import provides OfficeMsoThemeColorIndexType, which types the value that is
' read. CanHandle requires the previous result to be an ExcelColorFormatType. Execute then
' branches on isSettingValue: reads wrap the value, and writes store it on the subject and pass
' that subject on.
Imports cyrevan.script.common
Imports cyrevan.script.office

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ObjectThemeColorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

' ---------------------------------------------------------
' Action: colorformat
' ---------------------------------------------------------
Dim objectthemecolor_colorformat As action_colorformat_objectthemecolor = new action_colorformat_objectthemecolor(0)

' This is the only registered action, so the resolver handles color-format subjects and nothing
' else.
_actions.Add(objectthemecolor_colorformat)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ObjectThemeColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelColorFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result id comes from the office library, not the Excel set, because the value is
            ' a theme color index.
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.objectthemecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "objectthemecolor"
        End Get
    End Property

    Public Class action_colorformat_objectthemecolor
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat SubjectTypeIds and ResultTypeIds.
            MyBase.New("colorformat", attributes, ExcelColorFormatType.Id, OfficeMsoThemeColorIndexType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test is on the previous result's TypeId alone; any other subject type gives
            ' False.
            If (accessor.prev.result.TypeId = ExcelColorFormatType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Set path: the value is read through AnyVal and stripped of surrounding double
                ' quotes by ScriptUtils.UndoubleQuotes before it is stored.
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject = accessor.prev.result.Obj
                subject.ObjectThemeColor = newVal
                ' After an assignment, the result stays the color format object itself, so chained
                ' elements keep working on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim ret = subject.ObjectThemeColor
                ' Get path: the current theme color is wrapped as OfficeMsoThemeColorIndexType.
                accessor.result = OfficeMsoThemeColorIndexType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
