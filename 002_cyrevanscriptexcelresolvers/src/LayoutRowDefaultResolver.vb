' Lets scripts read or assign LayoutRowDefault on a pivot table, with reads returned as an
' ExcelXlLayoutRowTypeType result. The resolver is MEF-exported and InitializeMetadata adds one
' action. That action accepts a step only when the previous result's type id is the pivot-table
' id, then works on the object that result wraps.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice

<Export(GetType(IElementResolver))>
Public Class LayoutRowDefaultResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The subject here is the pivot table itself, not a field, as the subject id passed to the
    ''' base constructor shows.
    ''' </summary>
    Public Class action_pivottable_layoutrowdefault
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelXlLayoutRowTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting takes AnyVal through UndoubleQuotes and assigns the string. Returning the
            ' previous result keeps later steps on the same pivot table.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.LayoutRowDefault = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.LayoutRowDefault
                ' Reads wrap the raw value in the row-layout type, so later members resolve
                ' against that type.
                accessor.result = ExcelXlLayoutRowTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_layoutrowdefault = New action_pivottable_layoutrowdefault(Nothing)
        _actions.Add(action_pivottable_layoutrowdefault)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LayoutRowDefault"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlLayoutRowTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' A shared id that can be read without an instance; TypeId forwards to it.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.layoutrowdefault"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "layoutrowdefault"
        End Get
    End Property
End Class
