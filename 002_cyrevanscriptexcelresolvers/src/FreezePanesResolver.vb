' Reads or assigns FreezePanes on a window object from a script. The single action accepts a
' subject with the window type id. Execute then either writes the property from the script value
' or reads it and wraps it as a Boolean result. On assignment the window itself is returned, so
' chaining continues on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FreezePanesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New FreezePanesResolver.action_window_freezepanes(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FreezePanes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.freezepanes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "freezepanes"
        End Get
    End Property

    Public Class action_window_freezepanes
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is taken as a Boolean and turned into its string form by CStr
                ' (for example True becomes "True"). That string is passed through UndoubleQuotes
                ' before it is assigned.
                Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                accessor.prev.result.Obj.FreezePanes = val
                ' Returning the previous result keeps the chain on the window rather than on the
                ' assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.FreezePanes
                ' The read value is wrapped by BooleanType.Result to match the Boolean type
                ' declared in ResultTypeIds.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
