' Exposes a script element named ThemeColor that reads or writes the ThemeColor property on seven
' kinds of Excel subject: border, borders, color stop, font, format color, interior and tab. The
' class is exported through MEF as an IElementResolver. Its InitializeMetadata fills the inherited
' _actions list with one nested action per subject type. When resolving, an action's CanHandle
' compares the type id of the previous step's result with its own subject type. Execute then
' either writes the incoming value and passes the subject on, or reads the property and wraps it
' in a typed result, recording the outcome in the shared accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that imports that contract can discover it without a direct reference to
''' this class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ThemeColorResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Registers one action per subject type, each built with Nothing for its attributes. Each
    ''' action's CanHandle tests a different subject type's Id, so a given previous result is
    ''' claimed by at most one of them, provided those ids differ.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_border_themecolor(Nothing))
        _actions.Add(New action_borders_themecolor(Nothing))
        _actions.Add(New action_colorstop_themecolor(Nothing))
        _actions.Add(New action_font_themecolor(Nothing))
        _actions.Add(New action_formatcolor_themecolor(Nothing))
        _actions.Add(New action_interior_themecolor(Nothing))
        _actions.Add(New action_tab_themecolor(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ThemeColor"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the subject type ids, in the same order as the actions registered in
    ''' InitializeMetadata. Adding an action without its type id here, or the reverse, leaves the
    ''' two descriptions out of step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelBorderType.Id & "," & _
                   ExcelBordersType.Id & "," & _
                   ExcelColorStopType.Id & "," & _
                   ExcelFontType.Id & "," & _
                   ExcelFormatColorType.Id & "," & _
                   ExcelInteriorType.Id & "," & _
                   ExcelTabType.Id
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the three result types the actions produce: ObjectType for border,
    ''' borders, font, formatcolor and interior; IntegerType for colorstop; and
    ''' ExcelXlThemeColorType for tab.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id & "," & _
                   IntegerType.Id & "," & _
                   ExcelXlThemeColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class's shared Id, so ThemeColorResolver.Id yields this resolver's
    ''' own identifier. TypeId below returns the same value to instance callers.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.themecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "themecolor"
        End Get
    End Property

    ''' <summary>
    ''' Handles ThemeColor on a border subject. The name "border" and ExcelBorderType.Id passed to
    ''' the base constructor describe the subject, and ObjectType.Id describes the value read back.
    ''' </summary>
    Public Class action_border_themecolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("border",
                        attributes,
                        ExcelBorderType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the step before this one produced a border, judged by the type id of
        ''' its result. Any other subject is left to the sibling actions.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A setting access writes the script value onto the subject; any other access reads
            ' the current value.
            If (accessor.isSettingValue) Then
                Dim themecolor = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                ' Obj is used without a cast, so this assignment depends on the object the
                ' previous step left in its result.
                obj.ThemeColor = themecolor
                ' After a write, the result is the unchanged subject result rather than the new
                ' value, so the chain keeps pointing at the border that was modified.
                accessor.result = accessor.prev.result
                ' Both branches set resolved to True together with the result, so every call that
                ' reaches Execute ends marked as resolved.
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themecolor = obj.ThemeColor
                ' On a read, the raw ThemeColor value is wrapped as an ObjectType result, and that
                ' same result is what Execute returns.
                accessor.result = ObjectType.Result(themecolor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read and write flow as the border action, applied to a borders subject matched by
    ''' ExcelBordersType.Id. A write hands back the borders result itself.
    ''' </summary>
    Public Class action_borders_themecolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("borders",
                        attributes,
                        ExcelBordersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim themecolor = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.ThemeColor = themecolor
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themecolor = obj.ThemeColor
                accessor.result = ObjectType.Result(themecolor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Differs from the other actions in two places. A write takes the script value as IntegerVal,
    ''' and a read wraps ThemeColor as an IntegerType result, matching the IntegerType.Id given to
    ''' the base constructor.
    ''' </summary>
    Public Class action_colorstop_themecolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorstop",
                        attributes,
                        ExcelColorStopType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorStopType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim themecolor = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.ThemeColor = themecolor
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themecolor = obj.ThemeColor
                accessor.result = IntegerType.Result(themecolor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Font subjects follow the border pattern exactly, with ObjectType results on a read and the
    ''' font result handed back on a write.
    ''' </summary>
    Public Class action_font_themecolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font",
                        attributes,
                        ExcelFontType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim themecolor = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.ThemeColor = themecolor
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themecolor = obj.ThemeColor
                accessor.result = ObjectType.Result(themecolor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Format color subjects follow the border pattern and are matched by ExcelFormatColorType.Id.
    ''' </summary>
    Public Class action_formatcolor_themecolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcolor",
                        attributes,
                        ExcelFormatColorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatColorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim themecolor = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.ThemeColor = themecolor
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themecolor = obj.ThemeColor
                accessor.result = ObjectType.Result(themecolor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Interior subjects follow the border pattern; after a write, the chain continues on the same
    ''' interior result.
    ''' </summary>
    Public Class action_interior_themecolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("interior",
                        attributes,
                        ExcelInteriorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim themecolor = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.ThemeColor = themecolor
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themecolor = obj.ThemeColor
                accessor.result = ObjectType.Result(themecolor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Tab subjects read and write ThemeColor like the others. The value read, however, is wrapped
    ''' with ExcelXlThemeColorType, the result type named in this constructor, instead of
    ''' ObjectType.
    ''' </summary>
    Public Class action_tab_themecolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tab",
                        attributes,
                        ExcelTabType.Id, ExcelXlThemeColorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTabType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim themecolor = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.ThemeColor = themecolor
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim themecolor = obj.ThemeColor
                accessor.result = ExcelXlThemeColorType.Result(themecolor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
