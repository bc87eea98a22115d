' Resolves a PixelsPerInch element on Excel web-options objects, for both reading and assignment.
' InitializeMetadata registers two nested actions, one for default web options and one for web
' options. Each action accepts the element only when the preceding element's result carries its
' subject type id. Execute then reads or writes PixelsPerInch on that preceding object and wraps a
' read as an integer result. The MEF Export attribute lets a composition container discover the
' class as an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PixelsPerInchResolver
    Inherits AbstractExcelResolver

    Public Class action_defaultweboptions_pixelsperinch
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject and result type ids to the base constructor; SubjectTypeIds and
            ' ResultTypeIds further down list the same ids for the resolver as a whole.
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The choice rests only on the type id of the previous element's result. A result
            ' tagged ExcelWebOptionsType.Id returns False here and is taken by the sibling action
            ' instead.
            Select Case accessor.prev.result.TypeId
                Case ExcelDefaultWebOptionsType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the integer value goes through UndoubleQuotes into a String before it
            ' is stored. The result is then set back to the previous result, so the expression
            ' yields the web-options object rather than the assigned number.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                accessor.prev.result.Obj.PixelsPerInch = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On read, IntegerType.Result wraps the raw property value so later elements see
                ' an integer-typed result; resolved is set on both paths.
                Dim obj As Object = accessor.prev.result.Obj.PixelsPerInch
                accessor.result = IntegerType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Public Class action_weboptions_pixelsperinch
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same read and write logic as the default web options action, but this one is
            ' selected when the preceding result is tagged ExcelWebOptionsType.Id.
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case accessor.prev.result.TypeId
                Case ExcelWebOptionsType.Id
                    Return True
            End Select
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                accessor.prev.result.Obj.PixelsPerInch = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj.PixelsPerInch
                accessor.result = IntegerType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Creates one action per subject type, with attributes passed as Nothing. Keep this list
        ' in step with SubjectTypeIds, which names the same two types.
        Dim defaultWebOptionsAction As New action_defaultweboptions_pixelsperinch(Nothing)
        _actions.Add(defaultWebOptionsAction)
        Dim webOptionsAction As New action_weboptions_pixelsperinch(Nothing)
        _actions.Add(webOptionsAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PixelsPerInch"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the two subject ids with a single comma and no spaces.
            Return ExcelDefaultWebOptionsType.Id + "," + ExcelWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pixelsperinch"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PixelsPerInchResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pixelsperinch"
        End Get
    End Property

End Class
