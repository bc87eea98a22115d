' Reads or sets the table style of a list object from script. The single action's CanHandle admits
' only a previous result typed as a list object, and Execute branches on accessor.isSettingValue.
' A read wraps TableStyle as a generic ObjectType result rather than as a string. A write converts
' the script value to text, assigns it, and leaves the list object as the accessor result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel TableStyle resolver, subject type: ExcelListObjectType, result type: ObjectType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TableStyleResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' No parameters are declared; the value to assign comes through accessor.value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' TableStyle : parameter:
        _actions.Add(New action_listobject_tablestyle(0) _
        )
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TableStyle"
        End Get
    End Property

    ''' <summary>
    ''' TableStyle property: subject type is ExcelListObjectType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' TableStyle property: result type is ObjectType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get 'objecttype
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tablestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tablestyle"
        End Get
    End Property

    ' TableStyle action: listobject.tablestyle
    Public Class action_listobject_tablestyle
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListObjectType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' AnyVal is forced to a String with CStr before ScriptUtils.UndoubleQuotes, so a
                ' non-string script value is sent as its text form; the Tag resolver, by contrast,
                ' reads StrVal directly.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim prev_result_obj = accessor.prev.result.Obj
                prev_result_obj.TableStyle = value
                ' The result becomes the list object again, so any chained access after the
                ' assignment still works on the list object.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim prev_result_obj = accessor.prev.result.Obj
                ' Whatever TableStyle returns is wrapped as ObjectType, so callers get an untyped
                ' value and cannot count on it being a string.
                Dim result_obj = prev_result_obj.TableStyle
                accessor.result = ObjectType.Result(result_obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function ' Execute
    End Class

End Class
