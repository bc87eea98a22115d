' Exposes the Value2 property for two subject kinds, Excel pivot filters and Excel ranges, each
' through its own nested action. MEF exports the class as an IElementResolver, and
' InitializeMetadata registers both actions in _actions. Each action's CanHandle compares the
' previous result's TypeId against a different type id property. The pivot filter action only
' reads the value. The range action can also assign it, and both wrap values read with
' ObjectType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class Value2Resolver
    Inherits AbstractExcelResolver

    Public Class action_pivotfilter_value2
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This action's type ids cover the pivot filter half of SubjectTypeIds and the shared
            ' object ResultTypeIds.
            MyBase.New("pivotfilter", attributes _
                       , ExcelPivotFilterType.Id _
                       , ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Pivot filter path: accessor.isSettingValue is not checked, so this action always
            ' reads the value.
            Dim target = accessor.prev.result.Obj
            Dim v = target.Value2

            accessor.result = ObjectType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Class action_range_value2
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This action's type ids cover the range half of SubjectTypeIds and the same object
            ' ResultTypeIds.
            MyBase.New("range", attributes _
                       , ExcelRangeType.Id _
                       , ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Range setting path: the value is taken through AnyVal, so it is not limited to
                ' one scalar kind, and it passes through ScriptUtils.UndoubleQuotes before
                ' assignment.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim target = accessor.prev.result.Obj
                target.Value2 = v

                ' After an assignment the accessor result is the range result itself, not the
                ' value that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim v = target.Value2

                ' Range reading path: the current value is wrapped as a generic object result, as
                ' in the pivot filter action.
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Value2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids are joined with a comma; if the two ids were "a" and "b", this
            ' would return "a,b".
            Return ExcelPivotFilterType.Id & "," & ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the inherited Id, and TypeId returns this same string.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.value2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "value2"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        ' Both actions are added in order, pivot filter first and range second, and each covers
        ' one of the subject type ids listed in SubjectTypeIds.
        Dim a1 = New action_pivotfilter_value2(0)
        _actions.Add(a1)

        Dim a2 = New action_range_value2(0)
        _actions.Add(a2)
    End Sub

End Class
