' Lets scripts read or set Overlap on a chart group value. The resolver reports the chart group
' type as its subject and the integer type as its result, and it registers one parameterless
' action. The engine checks CanHandle, which passes only when the previous step produced a chart
' group, and then runs Execute. Execute branches on accessor.isSettingValue, writing the property
' or reading it into an integer result. In both branches it marks the accessor as resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class OverlapResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_chartgroup_overlap

        action = New action_chartgroup_overlap(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Overlap"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.overlap"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return OverlapResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "overlap"
        End Get
    End Property

    Public Class action_chartgroup_overlap
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' For example, after a step yields an ExcelChartGroupType result, this returns True;
            ' after a range, it returns False.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If

            Return False
        End Function

        'cg.Overlap: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then
                Dim nv As String
                Dim obj As Object

                ' The integer is first turned into text. With IntegerVal 50, CStr gives "50",
                ' which passes through ScriptUtils.UndoubleQuotes and is assigned to Overlap as a
                ' string.
                nv = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                obj = accessor.prev.result.Obj
                obj.Overlap = nv

                ' After an assignment, the chart group stays the current value, not the number
                ' that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj As Object
                Dim rv As Object
                obj = accessor.prev.result.Obj
                rv = obj.Overlap
                ' IntegerType.Result receives the raw late-bound value, so its conversion decides
                ' how a non-integer reply is handled.
                accessor.result = IntegerType.Result(rv)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
