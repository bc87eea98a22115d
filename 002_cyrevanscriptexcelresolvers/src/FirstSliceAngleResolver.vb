' Lets scripts read or assign FirstSliceAngle on a chart-group object, exported through MEF as an
' IElementResolver. InitializeMetadata registers one parameterless action. CanHandle accepts only
' accessors whose previous result carries the chart-group type id. Execute either writes the value
' taken from the accessor or reads the property back as an integer result. A write returns the
' chart-group result unchanged, so later steps still operate on the same chart group.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FirstSliceAngleResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_chartgroup_firstsliceangle
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, Excel.ExcelChartGroupType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check looks only at the preceding step's type id, so a page-setup or application
            ' result is refused here even if it has a member of the same name.
            If accessor.prev.result.TypeId = Excel.ExcelChartGroupType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The integer form of the assigned value goes through UndoubleQuotes into a
                ' String, and the property assignment on the late-bound object handles any
                ' conversion at run time.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim x As Object = accessor.prev.result.Obj
                x.FirstSliceAngle = v
                ' Returning the previous result after a set keeps the chart group as the subject
                ' for the next step in the chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x As Object = accessor.prev.result.Obj
                Dim _r As Object = x.FirstSliceAngle
                ' The read value is late-bound and typed Object until IntegerType.Result tags it
                ' with the integer type id.
                accessor.result = IntegerType.Result(_r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, because the same property name serves both the get and the set
        ' path.
        Dim a0 As New action_chartgroup_firstsliceangle(Nothing)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FirstSliceAngle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return Excel.ExcelChartGroupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.firstsliceangle"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "firstsliceangle"
        End Get
    End Property
End Class
