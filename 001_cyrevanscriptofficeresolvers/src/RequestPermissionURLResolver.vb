' Maps the RequestPermissionURL property of Permission objects into the script engine as an
' MEF-exported IElementResolver. A single parameterless action is registered, and it accepts steps
' whose previous result is a Permission. Depending on whether the accessor is assigning a value,
' the action either writes the processed string into the property or reads the property back as a
' String result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RequestPermissionURLResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        '-------------------------------------------------
        '现在以_actions中添加所有的属性支持
        Dim a0 As New action_permission_requestpermissionurl(0)
        _actions.Add(a0)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "RequestPermissionURL"
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficePermissionType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.requestpermissionurl"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "requestpermissionurl"
        End Get
    End Property

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_permission_requestpermissionurl
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Only the previous result's type Id is checked.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' On assignment, the script's string value is passed through
            ' ScriptUtils.UndoubleQuotes before being stored. The step's result stays the
            ' Permission object itself, so chaining continues on the same subject.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim subject = accessor.prev.result.Obj
                subject.RequestPermissionURL = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                ' On read, the property is converted with CStr and wrapped as a String result,
                ' matching ResultTypeIds.
                Dim p0 = subject.RequestPermissionURL
                accessor.result = StringType.Result(CStr(p0))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
