' Gives scripts read and write access to a pivot table's ShowTableStyleRowHeaders flag as a
' boolean, with a single action registered for the pivot table type. CanHandle checks the type id
' of the preceding result, and Execute either assigns the flag and returns the pivot table or
' reads it and returns a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class ShowTableStyleRowHeadersResolver
    Inherits AbstractExcelResolver

    Public Class action_pivottable_showtablestylerowheaders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any other subject type makes the action decline, so the member access on Obj below
            ' happens only for pivot table results.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' When assigning, the accessor result stays the pivot table so the expression keeps
            ' its subject, and resolved is marked so the step counts as handled.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowTableStyleRowHeaders = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Reading copies the current flag into a boolean result built by
                ' BooleanType.Result rather than returning the raw value.
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowTableStyleRowHeaders
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pivottable_showtablestylerowheaders(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowTableStyleRowHeaders"
        End Get
    End Property

    ''' <summary>
    ''' Only the pivot table type id is listed, which matches the single action registered in
    ''' InitializeMetadata.
    ''' </summary>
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
            Return "excel.showtablestylerowheaders"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtablestylerowheaders"
        End Get
    End Property
End Class
