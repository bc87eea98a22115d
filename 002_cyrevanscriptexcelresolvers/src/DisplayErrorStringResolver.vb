' Provides read and write access to the DisplayErrorString member of a pivot table object. The
' exported resolver states its name, id, image key, pivot table subject and boolean result, and it
' registers one nested action. That action's CanHandle matches only a previous pivot table result.
' Its Execute either assigns the incoming boolean or returns the member value wrapped as a
' boolean, and it sets resolved in both cases.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute registers this class as an IElementResolver implementation for
''' discovery.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayErrorStringResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_pivottable_displayerrorstring(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayErrorString"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayerrorstring"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayerrorstring"
        End Get
    End Property

    Public Class action_pivottable_displayerrorstring
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue decides between the assignment branch and the read branch, and each
            ' branch ends with resolved set to True.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .DisplayErrorString = value
                End With
                ' A set keeps the pivot table result as the outcome, so subsequent steps still
                ' address that pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayErrorString
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            ' The returned object is the same one stored in accessor.result, so callers may read
            ' either.
            Return accessor.result
        End Function
    End Class
End Class
