' Maps a chart group's VaryByCategories property onto a script element that can be read or
' assigned as a Boolean. MEF picks up the class through its Export attribute, and
' InitializeMetadata puts one action in _actions. That action accepts only an accessor whose
' previous result carries the chart group type id. Execute branches on accessor.isSettingValue: an
' assignment writes to the chart group and passes the chart group on, while a read wraps the
' current value as a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class VaryByCategoriesResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_chartgroup_varybycategories As New action_chartgroup_varybycategories(ResolverActionAttributes.None)
        _actions.Add(action_chartgroup_varybycategories)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VaryByCategories"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.varybycategories"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "varybycategories"
        End Get
    End Property

    Public Class action_chartgroup_varybycategories

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the prior step's result is checked; the Obj it holds is not
            ' inspected here.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Setter
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim app = accessor.prev.result.Obj
                app.VaryByCategories = value
                ' After an assignment the result is the chart group itself rather than the new
                ' value, so the next element in the chain still works on the chart group.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Getter
                Dim app = accessor.prev.result.Obj
                Dim appname = app.VaryByCategories
                accessor.result = BooleanType.Result(appname)
                accessor.resolved = True
            End If
            ' Both branches set accessor.result before this line, so the return value is the chart
            ' group after a set and the Boolean element after a get.
            Return accessor.result
        End Function

    End Class
End Class
