' Lets a script read or assign an Excel window's SplitRow value as an integer. The exported
' resolver adds a single action when its metadata is initialized. That action accepts a step only
' when the previous result carries the window type id, then branches on accessor.isSettingValue. A
' read wraps SplitRow as an IntegerType result. A write stores the script's integer on the window
' and keeps the window as the result, so later steps still see a window.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SplitRowResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        Dim action_window_splitrow As New action_window_splitrow(0)
        _actions.Add(action_window_splitrow)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SplitRow"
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
            Return "excel.splitrow"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "splitrow"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_window_splitrow
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action's subject is the window type and its result is IntegerType, matching the
            ' resolver's SubjectTypeIds and ResultTypeIds.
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
            If accessor.isSettingValue Then
                ' The IntegerVal goes through ScriptUtils.UndoubleQuotes, the same as in the
                ' SplitColumn resolver, before it is assigned.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim window = accessor.prev.result.Obj
                window.SplitRow = v
                ' After an assignment the result is the previous window result itself, not an
                ' IntegerType value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim window = accessor.prev.result.Obj
                Dim res = window.SplitRow()

                ' On a read the raw SplitRow is wrapped as IntegerType, so the result's type id is
                ' IntegerType.Id.
                accessor.result = IntegerType.Result(res)
                accessor.resolved = True
            End If

            ' Both paths set resolved before returning what is now in accessor.result.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
