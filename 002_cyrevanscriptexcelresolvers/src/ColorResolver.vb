' Exposes the Color property of Excel border, borders, color-stop, font, format-color, interior
' and tab objects to the script engine, as a resolver that MEF can discover. InitializeMetadata
' fills the inherited _actions list with one nested action per subject type. Each action's
' CanHandle accepts a step only when the previous step's result carries that action's type id. Its
' Execute then reads or writes Color on that result's underlying object through late binding. A
' write passes the script value on as a string and returns the previous result; a read wraps the
' value as ObjectType in all seven actions, so ResultTypeIds lists that id alone.
Imports UIA.Extensions
Imports UIAuto
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIA.script.microsoft.office
Imports System.Drawing
Imports cyrevan.script.common.ResolverActionAttributes

''' <summary>
''' The Export attribute makes this class discoverable through MEF as an IElementResolver, alongside
''' the ColorIndex resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ColorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Seven actions, one per id in SubjectTypeIds; colorstop is the one subject this resolver has
    ''' that the ColorIndex resolver lacks.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Each action receives the literal 0 as its ResolverActionAttributes argument.
        Dim a_border_color As New action_border_color(0)
        Me._actions.Add(a_border_color)

        Dim a_borders_color As New action_borders_color(0)
        Me._actions.Add(a_borders_color)

        Dim a_colorstop_color As New action_colorstop_color(0)
        Me._actions.Add(a_colorstop_color)

        Dim a_font_color As New action_font_color(0)
        Me._actions.Add(a_font_color)

        Dim a_formatcolor_color As New action_formatcolor_color(0)
        Me._actions.Add(a_formatcolor_color)

        Dim a_interior_color As New action_interior_color(0)
        Me._actions.Add(a_interior_color)

        Dim a_tab_color As New action_tab_color(0)
        Me._actions.Add(a_tab_color)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Display label; TypeId returns the dotted id instead.
            Return "Color"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Seven subject ids joined with commas and no spaces, in the order the actions are
            ' added to _actions.
            Return ExcelBorderType.Id + "," + _
                    ExcelBordersType.Id + "," + _
                    ExcelColorStopType.Id + "," + _
                    ExcelFontType.Id + "," + _
                    ExcelFormatColorType.Id + "," + _
                    ExcelInteriorType.Id + "," + _
                    ExcelTabType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A single id suffices because every action here both declares and returns ObjectType,
            ' including formatcolor, which is typed ExcelXlColorIndexType in the ColorIndex
            ' resolver.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared so it can be read without an instance; TypeId below forwards to it.
            Return "excel.color"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Single image key for the resolver as a whole.
            Return "color"
        End Get
    End Property

    ''' <summary>
    ''' Handles Color on a border subject, registering the step name "border", ExcelBorderType.Id as
    ''' its subject and ObjectType.Id as its result.
    ''' </summary>
    Public Class action_border_color
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("border", attributes, ExcelBorderType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the previous result's type id; a font or tab result
            ' returns False here.
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The write branch assigns Color and keeps the previous result; the read branch
            ' replaces the result with the wrapped Color value.
            If accessor.isSettingValue Then

                ' AnyVal goes through ScriptUtils.UndoubleQuotes and stays a String; this method
                ' does no numeric conversion or range check.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' Late-bound property set on an untyped object: conversion of the string, and any
                ' exception it raises, happen inside this call, and an exception skips setting
                ' resolved.
                prevObj.Color = value

                ' Handing back the previous result means a step that sets Color evaluates to the
                ' border object itself, not to the new color.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                ' Late-bound read; the returned value is wrapped without conversion.
                Dim returnValue = prevObj.Color

                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            ' The same object just stored in accessor.result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the border action, but keyed on ExcelBordersType.Id.
    ''' </summary>
    Public Class action_borders_color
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

                ' Sets Color on the borders object late-bound from the unconverted string.
                prevObj.Color = value

                ' The borders result is kept so later steps act on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.Color

                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Color-stop variant, keyed on ExcelColorStopType.Id; no ColorIndex counterpart exists for
    ''' this subject.
    ''' </summary>
    Public Class action_colorstop_color
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorstop", attributes, ExcelColorStopType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a color stop is accepted.
            If accessor.prev.result.TypeId = ExcelColorStopType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then

                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' special handle for int too big error.
                Dim prevObj = accessor.prev.result.Obj

                ' Late-bound set of Color on the color-stop object with the string value.
                prevObj.Color = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.Color

                ' The color stop's Color is wrapped as ObjectType.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Font variant, keyed on ExcelFontType.Id.
    ''' </summary>
    Public Class action_font_color
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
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

                ' The string value is assigned late-bound to the font's Color.
                prevObj.Color = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.Color

                ' Wrapped as ObjectType, matching the constructor's result id.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Format-color variant; its result id is ObjectType here, unlike the ExcelXlColorIndexType
    ''' used by the ColorIndex resolver's formatcolor action.
    ''' </summary>
    Public Class action_formatcolor_color
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcolor", attributes, ExcelFormatColorType.Id, ObjectType.Id)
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

                ' Late-bound set of Color on the format-color object.
                prevObj.Color = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.Color

                ' Read typed as ObjectType, not as a color-index type.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Interior variant, keyed on ExcelInteriorType.Id.
    ''' </summary>
    Public Class action_interior_color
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

                ' The unconverted string is assigned to the interior's Color late-bound.
                prevObj.Color = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.Color

                ' Wrapped as ObjectType like every other read in this resolver.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Tab variant, keyed on ExcelTabType.Id; reads are ObjectType here, whereas the ColorIndex
    ''' resolver types tab reads as ExcelXlColorIndexType.
    ''' </summary>
    Public Class action_tab_color
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tab", attributes, ExcelTabType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A result of any other type returns False, so this action does not take the step.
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

                ' Late-bound set of the tab's Color from the string value.
                prevObj.Color = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj

                Dim returnValue = prevObj.Color

                ' The tab's Color is wrapped as ObjectType.
                accessor.result = ObjectType.Result(returnValue)
                accessor.resolved = True
            End If

            ' Both branches end here with resolved set True, unless the late-bound call threw
            ' first.
            Return accessor.result
        End Function
    End Class


End Class
