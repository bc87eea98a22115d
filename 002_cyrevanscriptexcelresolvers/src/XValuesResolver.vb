' Lets scripts read or assign the XValues of an Excel chart series. A single action accepts a
' previous element of series type. Execute branches on accessor.isSettingValue. On assignment it
' writes an unquoted string through late binding and passes the series along as the result. On a
' read it fetches the property and wraps it as a generic object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XValuesResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_series_xvalues(ResolverActionAttributes.None)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XValues"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xvalues"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id ' "excel.xvalues"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xvalues"
        End Get
    End Property

    Class action_series_xvalues : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is converted with CStr and passed through
                ' ScriptUtils.UndoubleQuotes before being stored, so a quoted script literal
                ' reaches the series as plain text.
                Dim vStr As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim o As Object = accessor.prev.result.Obj
                o.XValues = vStr
                ' The result stays the series itself rather than the assigned value, so later
                ' steps in the chain still refer to the series.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                ' Read path: the late-bound value is returned untyped under ObjectType, matching
                ' ResultTypeIds.
                Dim retObj = o.XValues
                accessor.result = ObjectType.Result(retObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
