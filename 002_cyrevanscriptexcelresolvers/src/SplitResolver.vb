' Lets a script read or assign an Excel window's Split flag as a boolean. The exported resolver
' adds one action when its metadata is initialized. That action accepts a step only when the
' previous step's result has the window type id. Execute branches on accessor.isSettingValue.
' Reading wraps the window's Split value as BooleanType. Writing stores the script's boolean on
' the window and leaves the window itself as the step's result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SplitResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        ' The only action registered, created with 0 for its attributes.
        Dim action_window_split As New action_window_split(0)
        _actions.Add(action_window_split)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Split"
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
            Return "excel.split"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "split"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_window_split
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision uses only the type id of accessor.prev.result. In DEBUG builds a
            ' refusal is logged with the action's Name.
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
                ' The BooleanVal is passed through ScriptUtils.UndoubleQuotes, and whatever that
                ' returns is assigned to the window's Split.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim window = accessor.prev.result.Obj
                window.Split = v
                ' A write returns the window, not the flag, so the result keeps the window type id
                ' rather than BooleanType.Id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim window = accessor.prev.result.Obj
                Dim res = window.Split()

                ' A read wraps the current flag as BooleanType, matching ResultTypeIds, so later
                ' steps can match on it.
                accessor.result = BooleanType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
#End Region
End Class
