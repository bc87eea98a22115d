' Lets a script read or assign an Excel window's SplitVertical value as a double. The exported
' resolver adds one action when its metadata is initialized. That action accepts a step only when
' the previous result carries the window type id. Execute branches on accessor.isSettingValue.
' Reading wraps SplitVertical as DoubleType. Writing assigns the script's double and keeps the
' window as the step's result, so chained steps continue on the window.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SplitVerticalResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        Dim action_window_splitvertical As New action_window_splitvertical(0)
        ' The only action in _actions for this resolver, built with 0 as its attributes.
        _actions.Add(action_window_splitvertical)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SplitVertical"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.splitvertical"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "splitvertical"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_window_splitvertical
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested. A DEBUG build logs the refusal under
            ' the action's Name.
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
                ' The double is taken straight from DoubleVal, with no UndoubleQuotes step, the
                ' same as in SplitHorizontal.
                Dim v = accessor.value.DoubleVal
                Dim window = accessor.prev.result.Obj
                window.SplitVertical = v
                ' The result after a write is the window, so its type id stays the window's and
                ' not DoubleType.Id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim window = accessor.prev.result.Obj
                Dim res = window.SplitVertical()

                ' A read wraps SplitVertical as DoubleType, matching ResultTypeIds.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
#End Region
End Class
