' Gives scripts read and write access to the PrintQuality property of an Excel page setup object.
' A single nested action, registered in InitializeMetadata with an Index parameter, matches when
' the previous element's result is a page setup. A read wraps the property's value as an object
' result, while a write assigns a string to the property and passes the page setup through. When
' one argument is given, the property is used in its indexed form.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PrintQualityResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_pagesetup_printquality(0)
        ' Index is the only declared parameter; Execute converts it with ParseAccessorParam and
        ' passes it to the indexed PrintQuality in both the get and set paths.
        Dim p = New ElementResolverParameter("Index", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintQuality"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only the page setup type is listed, matching the single registered action.
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.printquality"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "printquality"
        End Get
    End Property

    ' ---------------------------------------------

    Public Class action_pagesetup_printquality
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue chooses between assigning PrintQuality and reading it. In either
            ' path, only zero or one argument is handled; otherwise the accessor stays unresolved
            ' and its current result is returned.
            If (accessor.isSettingValue) Then
                ' The incoming value goes through CStr and then UndoubleQuotes before any branch,
                ' so the property is always assigned a String. A value that CStr cannot convert
                ' throws here, before the page setup is touched.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                If (accessor.Has0Params) Then
                    Dim obj = accessor.prev.result.Obj
                    obj.PrintQuality = value
                    ' After a set, the page setup stays the subject instead of the assigned value,
                    ' so further elements can act on the same page setup.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                ElseIf (accessor.Has1Params) Then
                    Dim obj = accessor.prev.result.Obj
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    ' With one argument, the converted argument indexes PrintQuality, and the same
                    ' string value is assigned to that indexed entry.
                    obj.PrintQuality(param1) = value
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End If
            Else
                If (accessor.Has0Params) Then
                    Dim obj = accessor.prev.result.Obj
                    Dim res = obj.PrintQuality
                    ' A read replaces the subject with the property's value, wrapped by
                    ' ObjectType.Result.
                    accessor.result = ObjectType.Result(res)
                    accessor.resolved = True
                ElseIf (accessor.Has1Params) Then
                    Dim obj = accessor.prev.result.Obj
                    Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim res = obj.PrintQuality(param1)
                    accessor.result = ObjectType.Result(res)
                    accessor.resolved = True
                End If
            End If
            Return accessor.result
        End Function

    End Class

End Class
