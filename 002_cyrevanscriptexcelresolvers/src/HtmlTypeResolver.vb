' Reads and assigns HtmlType on a PublishObject element. The single nested action accepts a step
' only when the previous result carries the PublishObject type id. A read wraps the late-bound
' value as ExcelXlHtmlTypeType. A write stores a string and passes the previous result on, so the
' publish object remains the current element.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class HtmlTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is registered, matching the single subject id returned by SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_publishobject_htmltype(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HtmlType"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPublishObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlHtmlTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.htmltype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "htmltype"
        End Get
    End Property
    Class action_publishobject_htmltype
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, ExcelXlHtmlTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same type-id test gates both the read and the write path in Execute.
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' When a value is being set, the result is the previous element rather than the new
            ' HtmlType value. The chain therefore continues on the publish object.
            If accessor.isSettingValue Then
                ' The script value is converted with CStr and then passed through
                ' ScriptUtils.UndoubleQuotes. The member is always assigned a String.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim prev As Object = accessor.prev.result.Obj
                prev.HtmlType = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev As Object = accessor.prev.result.Obj
                Dim val As Object = prev.HtmlType
                ' On a read, the late-bound value is wrapped as ExcelXlHtmlTypeType, matching
                ' ResultTypeIds.
                accessor.result = ExcelXlHtmlTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
