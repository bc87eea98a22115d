' Lets scripts read and set DisplaySmartTags on a smart tag options object, with the value typed
' as the smart tag display mode. The MEF-exported resolver registers one action in
' InitializeMetadata. CanHandle gates that action on the previous result's type. Execute then
' branches on whether the accessor is setting a value. SubjectTypeIds and ResultTypeIds repeat the
' ids the action's constructor receives.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplaySmartTagsResolver
    Inherits AbstractExcelResolver

#Region "MEF Export"
    Protected Overrides Sub InitializeMetadata()
        Dim action_display_smart_tags As New action_smarttagoptions_displaysmarttags(ResolverActionAttributes.None)
        ' This is the single action added to the inherited _actions collection.
        _actions.Add(action_display_smart_tags)
    End Sub
#End Region

#Region "actions"
    Public Class action_smarttagoptions_displaysmarttags
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id is the smart tag options type and the result id is the display mode
            ' type, which are the same pair returned by the override properties below.
            MyBase.New("smarttagoptions", attributes, ExcelSmartTagOptionsType.Id, ExcelXlSmartTagDisplayModeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any previous result that is not typed as smart tag options is refused by returning
            ' False.
            If accessor.prev.result.TypeId = ExcelSmartTagOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is taken through AnyVal rather than a boolean accessor,
                ' because the display mode is not a boolean, and it passes through UndoubleQuotes
                ' before assignment.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.DisplaySmartTags = value
                ' After a write the previous result is returned, so chaining continues on the
                ' options object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplaySmartTags
                ' A read wraps whatever DisplaySmartTags holds with the display mode type's
                ' Result.
                accessor.result = ExcelXlSmartTagDisplayModeType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

#Region "overrides"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplaySmartTags"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSmartTagOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSmartTagDisplayModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id for this resolver, reused by TypeId.
            Return "excel.displaysmarttags"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaysmarttags"
        End Get
    End Property

#End Region

End Class
