' Reads and assigns the Maximum value of the recent files list, typed as an Integer for scripts.
' The exported resolver registers one action. Its CanHandle accepts only a previous result of
' ExcelRecentFilesType. Execute checks accessor.isSettingValue. A write assigns the script value
' late-bound and leaves the recent files object as the result. A read wraps the current Maximum in
' an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaximumResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act1 = New action_recentfiles_maximum(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Maximum"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRecentFilesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maximum"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaximumResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maximum"
        End Get
    End Property

    Public Class action_recentfiles_maximum
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action key recentfiles pairs the recent files type id with the Integer result
            ' type id.
            MyBase.New("recentfiles", attributes, ExcelRecentFilesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action is tied to recent files only, even though other Excel objects may have a
            ' property named Maximum.
            If accessor.prev.result.TypeId = ExcelRecentFilesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is converted with CStr and then passed through
                ' ScriptUtils.UndoubleQuotes, so 9 reaches that call as the text "9" before the
                ' assignment.
                Dim z = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim x = accessor.prev.result.Obj
                x.Maximum = z
                ' After the write, the element yields the recent files object again instead of the
                ' number.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x = accessor.prev.result.Obj
                Dim y = x.Maximum
                ' A read returns the wrapped current value, and resolved is set on both paths.
                accessor.result = IntegerType.Result(y)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
