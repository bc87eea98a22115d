' Reads or sets the SyncScrollingSideBySide flag on an Excel Windows collection object, through a
' resolver exported by MEF as an IElementResolver. InitializeMetadata registers one parameterless
' action. CanHandle accepts the step when the previous chain element is a Windows object. Execute
' branches on isSettingValue: a set writes the flag and returns the Windows object, while a get
' returns the flag as a boolean.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class SyncScrollingSideBySideResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "windows-syncscrollingsidebyside"
        ' No parameters are needed because the flag is a property on the Windows object, addressed
        ' directly rather than called with arguments.
        Dim action_windows_syncscrollingsidebyside As New action_windows_syncscrollingsidebyside(0)
        _actions.Add(action_windows_syncscrollingsidebyside)
#End Region

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SyncScrollingSideBySide"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.syncscrollingsidebyside"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "syncscrollingsidebyside"
        End Get
    End Property

    Public Class action_windows_syncscrollingsidebyside
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("windows", attributes, ExcelWindowsType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the preceding result's type id is compared; a single window object, if typed
            ' differently, would not match.
            If accessor.prev.result.TypeId = ExcelWindowsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue = True Then
                ' In the assignment branch, the incoming value is read as BooleanVal and passed
                ' through UndoubleQuotes before the late-bound property set.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject As Object = accessor.prev.result.Obj
                subject.SyncScrollingSideBySide = value

                ' After a set, the Windows object itself is returned, so further chain steps still
                ' act on the collection.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                Dim result As Object = subject.SyncScrollingSideBySide

                ' In the read branch, the late-bound property value is wrapped as a boolean
                ' result, matching ResultTypeIds.
                accessor.result = cyrevan.script.common.BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
