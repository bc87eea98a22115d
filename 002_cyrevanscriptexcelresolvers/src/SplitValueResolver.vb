' Lets a script read or assign the SplitValue of an Excel chart group, treating the value as a
' general object. The exported resolver adds one action when its metadata is initialized. That
' action accepts a step only when the previous result has the chart-group type id, then branches
' on accessor.isSettingValue. Reads wrap SplitValue as ObjectType. Writes assign the script value
' and pass the chart group on as the result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SplitValueResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        Dim action_chartgroup_splitvalue As New action_chartgroup_splitvalue(0)
        _actions.Add(action_chartgroup_splitvalue)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SplitValue"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is ObjectType rather than a numeric type, so a read result carries
            ' ObjectType.Id whatever the underlying value is.
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.splitvalue"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "splitvalue"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_chartgroup_splitvalue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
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
                ' AnyVal is used so that any script value can be assigned. It goes through
                ' UndoubleQuotes before being stored on the chart group.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim chartgroup = accessor.prev.result.Obj
                chartgroup.SplitValue = v
                ' After a write the result is the chart group itself, not the value just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim chartgroup = accessor.prev.result.Obj
                Dim res = chartgroup.SplitValue()

                ' On a read the value is wrapped as ObjectType with no narrowing to a specific
                ' type.
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If

            ' resolved is True on both paths before accessor.result is returned.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
