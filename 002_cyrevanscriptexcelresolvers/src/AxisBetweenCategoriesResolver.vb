' Lets scripts read or assign the AxisBetweenCategories flag of a chart axis. A single action is
' registered for axis subjects. It confirms that the previous step produced an axis. It then
' either writes the script's value to the COM object or reads the current value and wraps it as a
' boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.interop.excel

<Export(GetType(IElementResolver))> _
Public Class AxisBetweenCategoriesResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a As action_axis_axisbetweencategories = New action_axis_axisbetweencategories(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AxisBetweenCategories"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.axisbetweencategories"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "axisbetweencategories"
        End Get
    End Property

    Public Class action_axis_axisbetweencategories
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id is the axis type and the result id is the boolean type, matching the
            ' resolver's own SubjectTypeIds and ResultTypeIds.
            MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment, BooleanVal goes through UndoubleQuotes and is held as a String. The
            ' late-bound property set then converts that string at run time to whatever type the
            ' COM property takes.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.AxisBetweenCategories = v
                ' After an assignment the result stays the axis, not the value just written, so
                ' any step chained after it still works on the axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o0 As Object = accessor.prev.result.Obj
                ' On a read, the raw value from the COM object is wrapped as a boolean result
                ' without further conversion here.
                Dim ar0 As Object = o0.AxisBetweenCategories
                accessor.result = BooleanType.Result(ar0)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
