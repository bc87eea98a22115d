' Lets scripts read and assign TintAndShade on eight Excel formatting objects: border, borders,
' color format, color stop, font, format color, interior and tab. MEF exports the resolver as a
' single IElementResolver, and InitializeMetadata registers one nested action per subject type.
' Each action's CanHandle compares the previous result's type id with its own subject, and its
' Execute then writes the script value onto that object or reads the property back. The
' color-format action treats the value as a double, while the other seven keep it as an untyped
' object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TintAndShadeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each Add here pairs with one id in SubjectTypeIds. Supporting another subject type means
    ''' adding both a nested action here and its id there.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_border_tintandshade As New action_border_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_border_tintandshade)

        Dim action_borders_tintandshade As New action_borders_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_borders_tintandshade)

        Dim action_colorformat_tintandshade As New action_colorformat_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_colorformat_tintandshade)

        Dim action_colorstop_tintandshade As New action_colorstop_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_colorstop_tintandshade)

        Dim action_font_tintandshade As New action_font_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_font_tintandshade)

        Dim action_formatcolor_tintandshade As New action_formatcolor_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_formatcolor_tintandshade)

        Dim action_interior_tintandshade As New action_interior_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_interior_tintandshade)

        Dim action_tab_tintandshade As New action_tab_tintandshade(ResolverActionAttributes.None)
        _actions.Add(action_tab_tintandshade)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TintAndShade"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the eight subject ids with commas, in the order the actions are registered,
            ' into one string with no trailing comma. For example it starts with the border id, a
            ' comma, then the borders id.
            Return ExcelBorderType.Id & "," &
ExcelBordersType.Id & "," &
ExcelColorFormatType.Id & "," &
ExcelColorStopType.Id & "," &
ExcelFontType.Id & "," &
ExcelFormatColorType.Id & "," &
ExcelInteriorType.Id & "," &
ExcelTabType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Two result ids are listed because the actions differ: the color-format action
            ' declares DoubleType.Id and the other seven declare ObjectType.Id.
            Return ObjectType.Id & "," & DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can refer to this resolver's id without an instance; TypeId returns the
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tintandshade"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tintandshade"
        End Get
    End Property

    ''' <summary>
    ''' Handles a single border. It registers ExcelBorderType.Id as subject and ObjectType.Id as
    ''' result, so the value is not given a more specific type.
    ''' </summary>
    Public Class action_border_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("border", attributes, ExcelBorderType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only when the previous result carries the border type id; a font
            ' result, for example, gets False here.
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assignment path: the script value is read as AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes before being stored on the border.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim border = accessor.prev.result.Obj
                border.TintAndShade = value
                ' The border itself becomes the result, so a chain continues on the border instead
                ' of on the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim border = accessor.prev.result.Obj
                Dim tintAndShade = border.TintAndShade

                ' Read path: whatever the property returns is wrapped with ObjectType.Result
                ' without conversion.
                accessor.result = ObjectType.Result(tintAndShade)
                accessor.resolved = True
            End If
            ' Returns the same value just stored in accessor.result, so a caller can use either
            ' the return value or the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Borders variant of the object-typed pattern. It differs from the border action only in the
    ''' subject id it registers and compares.
    ''' </summary>
    Public Class action_borders_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("borders", attributes, ExcelBordersType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Eligible only when the previous result carries the borders type id.
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Like the other object-typed actions, it passes AnyVal through UndoubleQuotes on
                ' assignment and returns the borders object as the result.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim borders = accessor.prev.result.Obj
                borders.TintAndShade = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim borders = accessor.prev.result.Obj
                Dim tintAndShade = borders.TintAndShade

                accessor.result = ObjectType.Result(tintAndShade)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This is the only action that declares DoubleType.Id as its result. ResultTypeIds must keep
    ''' listing the double id for it.
    ''' </summary>
    Public Class action_colorformat_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorformat", attributes, ExcelColorFormatType.Id, DoubleType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Takes DoubleVal directly with no UndoubleQuotes step, so the color format
                ' receives the accessor's double instead of its untyped value.
                Dim value = accessor.value.DoubleVal
                Dim colorformat = accessor.prev.result.Obj
                colorformat.TintAndShade = value
                ' The color format object is kept as the result after an assignment, the same as
                ' in the other actions.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim colorformat = accessor.prev.result.Obj
                Dim tintAndShade = colorformat.TintAndShade

                ' The read path wraps with DoubleType.Result, matching the result id given to the
                ' base constructor, instead of the ObjectType.Result used elsewhere in this file.
                accessor.result = DoubleType.Result(tintAndShade)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Color stop variant: AnyVal through UndoubleQuotes on assignment, ObjectType.Result on read.
    ''' </summary>
    Public Class action_colorstop_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorstop", attributes, ExcelColorStopType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the color stop type id.
            If accessor.prev.result.TypeId = ExcelColorStopType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim colorstop = accessor.prev.result.Obj
                colorstop.TintAndShade = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim colorstop = accessor.prev.result.Obj
                Dim tintAndShade = colorstop.TintAndShade

                accessor.result = ObjectType.Result(tintAndShade)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Font variant of the same object-typed read and write pattern.
    ''' </summary>
    Public Class action_font_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Eligible only for a previous result carrying the font type id.
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim font = accessor.prev.result.Obj
                ' The font is written with the value after UndoubleQuotes, and the font object
                ' then becomes the result.
                font.TintAndShade = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim font = accessor.prev.result.Obj
                Dim tintAndShade = font.TintAndShade

                accessor.result = ObjectType.Result(tintAndShade)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Format color variant: its subject id is ExcelFormatColorType.Id and its declared result is
    ''' ObjectType.Id.
    ''' </summary>
    Public Class action_formatcolor_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcolor", attributes, ExcelFormatColorType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns False for every previous result whose id is not the format color type.
            If accessor.prev.result.TypeId = ExcelFormatColorType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim formatcolor = accessor.prev.result.Obj
                formatcolor.TintAndShade = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim formatcolor = accessor.prev.result.Obj
                Dim tintAndShade = formatcolor.TintAndShade

                accessor.result = ObjectType.Result(tintAndShade)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Interior variant of the object-typed pattern.
    ''' </summary>
    Public Class action_interior_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Eligible only when the previous result carries the interior type id.
            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim interior = accessor.prev.result.Obj
                ' On assignment the interior receives the value after UndoubleQuotes and stays the
                ' result for the rest of the chain.
                interior.TintAndShade = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim interior = accessor.prev.result.Obj
                Dim tintAndShade = interior.TintAndShade

                accessor.result = ObjectType.Result(tintAndShade)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Tab variant, and the last action registered in InitializeMetadata.
    ''' </summary>
    Public Class action_tab_tintandshade
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tab", attributes, ExcelTabType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the tab type id.
            If accessor.prev.result.TypeId = ExcelTabType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim tab = accessor.prev.result.Obj
                tab.TintAndShade = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim tab = accessor.prev.result.Obj
                Dim tintAndShade = tab.TintAndShade

                ' Reading wraps the tab's property value with ObjectType.Result, so no numeric
                ' conversion happens here.
                accessor.result = ObjectType.Result(tintAndShade)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
