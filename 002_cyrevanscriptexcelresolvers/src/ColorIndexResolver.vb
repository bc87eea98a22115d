' Exposes the ColorIndex property of Excel border, borders, font, format-color, interior and tab
' objects to the script engine, as a resolver that MEF can discover. InitializeMetadata fills the
' inherited _actions list with one nested action per subject type. Each action's CanHandle accepts
' a step only when the previous step's result carries that action's type id. Its Execute then
' reads or writes ColorIndex on that result's underlying object through late binding. A write
' passes the script value on as a string and hands back the previous result, while a read wraps
' the property value in a new result; format-color and tab reads are typed as
' ExcelXlColorIndexType and the others as ObjectType.
Imports UIA.Extensions
Imports UIAuto
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIA.script.microsoft.office
Imports System.Drawing
Imports cyrevan.script.common.ResolverActionAttributes

''' <summary>
''' The Export attribute lets MEF composition find this class as an IElementResolver; nothing else
''' in this file registers it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ColorIndexResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The six actions added here match the six ids joined in SubjectTypeIds one to one, so
    ''' supporting another subject means adding both an action and an id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Every action gets the same literal 0 as its ResolverActionAttributes argument; no action
        ' here varies it.
        Dim a_border_colorindex As New action_border_colorindex(0)
        Me._actions.Add(a_border_colorindex)

        Dim a_borders_colorindex As New action_borders_colorindex(0)
        Me._actions.Add(a_borders_colorindex)

        Dim a_font_colorindex As New action_font_colorindex(0)
        Me._actions.Add(a_font_colorindex)

        Dim a_formatcolor_colorindex As New action_formatcolor_colorindex(0)
        Me._actions.Add(a_formatcolor_colorindex)

        Dim a_interior_colorindex As New action_interior_colorindex(0)
        Me._actions.Add(a_interior_colorindex)

        Dim a_tab_colorindex As New action_tab_colorindex(0)
        Me._actions.Add(a_tab_colorindex)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name is the display label, while TypeId below carries the lowercase dotted id.
            Return "ColorIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the six subject ids with commas and no spaces, in the same order the actions
            ' are added, giving one string rather than a list.
            Return ExcelBorderType.Id + "," + _
                    ExcelBordersType.Id + "," + _
                    ExcelFontType.Id + "," + _
                    ExcelFormatColorType.Id + "," + _
                    ExcelInteriorType.Id + "," + _
                    ExcelTabType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both result ids are listed because the border, borders, font and interior actions
            ' wrap reads as ObjectType, while the formatcolor and tab actions wrap them as
            ' ExcelXlColorIndexType.
            Return ObjectType.Id + "," + _
                    ExcelXlColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared so the id can be read without an instance; TypeId returns this same string
            ' for instances.
            Return "excel.colorindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A single key, unlike the comma-separated id lists above.
            Return "colorindex"
        End Get
    End Property

    ''' <summary>
    ''' Handles ColorIndex on a border subject: the base constructor gets the step name "border",
    ''' the one subject id it accepts, and ObjectType as its result id.
    ''' </summary>
    Public Class action_border_colorindex
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("border", attributes, ExcelBorderType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type decides; resolver, scope, context and the write
            ' flag are not consulted, so a read and a write on a border are both accepted, and a
            ' font result here returns False.
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue picks the branch: a write assigns ColorIndex and yields the unchanged
            ' previous result, while a read wraps the current ColorIndex in a new result.
            If accessor.isSettingValue Then

                ' The raw AnyVal is passed through ScriptUtils.UndoubleQuotes and kept as a
                ' String; no numeric parsing or range check happens in this method.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' prevObj is untyped, so this is a late-bound property set; any conversion of the
                ' string to the property's type, and any failure of it, happens inside this call,
                ' and an exception leaves resolved unset.
                prevObj.ColorIndex = value

                ' Returning the previous result rather than the assigned value means a step that
                ' sets ColorIndex still evaluates to the border object itself.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                ' Late-bound read; whatever the object returns is wrapped without conversion.
                Dim returnValue = prevObj.ColorIndex

                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            ' This is the same object stored in accessor.result, so callers may use either.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the border action, but it accepts only results whose type id is
    ''' ExcelBordersType.Id.
    ''' </summary>
    Public Class action_borders_colorindex
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("borders", attributes, ExcelBordersType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then

                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' The string goes to the borders object's ColorIndex unconverted; the late-bound
                ' set decides how it is interpreted.
                prevObj.ColorIndex = value

                ' The borders result itself is handed on, so later steps keep working on the same
                ' collection object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.ColorIndex

                ' Reads are typed as ObjectType, matching the result id given to the constructor.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Font variant of the same read/write pattern, keyed on ExcelFontType.Id.
    ''' </summary>
    Public Class action_font_colorindex
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A result of any other type falls through to False, leaving the step to other actions
            ' or resolvers.
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then

                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' Late-bound set on the font object with the string value as-is.
                prevObj.ColorIndex = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.ColorIndex

                ' The font's ColorIndex comes back untyped and is wrapped as ObjectType.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Format-color variant; unlike the border, font and interior actions, its reads are typed as
    ''' ExcelXlColorIndexType.
    ''' </summary>
    Public Class action_formatcolor_colorindex
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id passed here is ExcelXlColorIndexType.Id, consistent with the wrapping
            ' in Execute and with ResultTypeIds.
            MyBase.New("formatcolor", attributes, ExcelFormatColorType.Id, ExcelXlColorIndexType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatColorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then

                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' Late-bound set; the string reaches the format-color object unchanged.
                prevObj.ColorIndex = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.ColorIndex

                ' Wrapping with ExcelXlColorIndexType.Result gives the read a color-index type
                ' rather than the generic object type the other four actions use.
                accessor.result = ExcelXlColorIndexType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Interior variant of the pattern, keyed on ExcelInteriorType.Id and typed as ObjectType.
    ''' </summary>
    Public Class action_interior_colorindex
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then

                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' The interior's ColorIndex is set late-bound from the string, with no check in
                ' this method.
                prevObj.ColorIndex = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.ColorIndex

                ' Wrapped as ObjectType, like the border, borders and font reads.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Tab variant; like formatcolor, it declares and returns ExcelXlColorIndexType.
    ''' </summary>
    Public Class action_tab_colorindex
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tab", attributes, ExcelTabType.Id, ExcelXlColorIndexType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as ExcelTabType.Id.
            If accessor.prev.result.TypeId = ExcelTabType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then

                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' Late-bound set on the tab object; the value is still a string here.
                prevObj.ColorIndex = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.ColorIndex

                ' Read typed as ExcelXlColorIndexType, matching the constructor's result id.
                accessor.result = ExcelXlColorIndexType.Result(returnValue)
                accessor.resolved = True
            End If

            ' Both branches end here with resolved set True, unless the late-bound call threw
            ' first.
            Return accessor.result
        End Function
    End Class


End Class
