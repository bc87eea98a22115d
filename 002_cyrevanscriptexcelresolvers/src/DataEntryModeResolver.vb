' Reads or writes the DataEntryMode setting of an Excel application value as an integer. The one
' action checks that the previous result is an application value, then branches on
' accessor.isSettingValue. A write assigns the incoming value and hands the application value back
' as the result. A read wraps the current setting as an integer result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataEntryModeResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers the single action with attributes value 0 and no declared parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_dataentrymode As New action_application_dataentrymode(0)
        _actions.Add(action_application_dataentrymode)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataEntryMode"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.dataentrymode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dataentrymode"
        End Get
    End Property

    Public Class action_application_dataentrymode
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects the assignment branch, in which accessor.value supplies the
            ' new setting.
            If accessor.isSettingValue Then
                ' The integer is first turned into text; for a value of 2, CStr gives "2", which
                ' is then passed through ScriptUtils.UndoubleQuotes before being assigned.
                Dim dataEntryMode As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment, so any conversion of the string to the property's own
                ' type happens at run time.
                obj.DataEntryMode = dataEntryMode
                ' After a write, the step's result is the application value itself, not the new
                ' setting.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound read of the current setting, wrapped as an integer result.
                Dim dataEntryMode As Object = obj.DataEntryMode
                accessor.result = IntegerType.Result(dataEntryMode)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
