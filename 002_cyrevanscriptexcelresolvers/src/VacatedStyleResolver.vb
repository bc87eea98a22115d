' Lets scripts read or assign the VacatedStyle property of an Excel pivot table result as a
' string. MEF exports the class as an IElementResolver, and InitializeMetadata registers a single
' nested action. That action accepts an element only when the previous result is a pivot table. It
' then either writes the incoming string onto the wrapped object or returns the current value,
' marking the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class VacatedStyleResolver
    Inherits AbstractExcelResolver

    Public Class action_pivottable_vacatedstyle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The pivot table and string type ids given here mirror SubjectTypeIds and
            ' ResultTypeIds, so keep them in step.
            MyBase.New("pivottable", attributes _
                       , ExcelPivotTableType.Id _
                       , StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting path: the string value is passed through ScriptUtils.UndoubleQuotes before
            ' assignment to the wrapped pivot table.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                Dim target = accessor.prev.result.Obj
                target.VacatedStyle = v

                ' The result after assignment is the pivot table result again, not the style
                ' string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim v = target.VacatedStyle

                ' Reading path: the current style is wrapped with StringType.Result so the caller
                ' receives a string result.
                accessor.result = StringType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VacatedStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the inherited Id, and TypeId returns this value, so both lookups give the same
    ''' string.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.vacatedstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "vacatedstyle"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action added to _actions in this class.
        Dim a1 = New action_pivottable_vacatedstyle(0)
        _actions.Add(a1)
    End Sub

End Class
