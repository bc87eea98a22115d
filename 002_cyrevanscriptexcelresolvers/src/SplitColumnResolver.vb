' Lets a script read or assign an Excel window's SplitColumn value as an integer. The exported
' resolver adds one action when its metadata is initialized. That action accepts a step only when
' the previous result carries the window type id, then branches on accessor.isSettingValue. A read
' wraps the window's current SplitColumn as an IntegerType result. A write stores the script's
' integer on the window and keeps the window as the step's result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SplitColumnResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        Dim action_window_splitcolumn As New action_window_splitcolumn(0)
        _actions.Add(action_window_splitcolumn)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SplitColumn"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.splitcolumn"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "splitcolumn"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_window_splitcolumn
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
#If DEBUG Then
            Else
                Debug.WriteLine(String.Format("{0}.can_handle={1}", Name, False))
#End If
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment path: the incoming IntegerVal is passed through
            ' ScriptUtils.UndoubleQuotes before it is stored on the window.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim window = accessor.prev.result.Obj
                window.SplitColumn = v
                ' After a write, the result stays the window object rather than the written
                ' number, so the step still carries the window type id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim window = accessor.prev.result.Obj
                Dim res = window.SplitColumn()

                ' On a read, the raw value is wrapped as IntegerType so later steps see
                ' IntegerType.Id, matching ResultTypeIds.
                accessor.result = IntegerType.Result(res)
                accessor.resolved = True
            End If

            ' Both branches set resolved to True, so the returned object is the one now held in
            ' accessor.result.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
