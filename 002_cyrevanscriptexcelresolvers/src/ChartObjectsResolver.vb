' Resolves ChartObjects for two Excel subjects, charts and worksheets, exported through MEF as an
' IElementResolver. InitializeMetadata registers one action per subject, and each action declares
' its own Index parameter. The action used is the one whose CanHandle matches the type of the
' previous step's result. Both actions share the same Execute logic. No argument yields the whole
' ChartObjects collection, one argument yields the item found by indexing with the parsed
' argument, and either result is wrapped as the generic object type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.common
Imports cyrevan.script

<Export(GetType(IElementResolver))> _
Public Class ChartObjectsResolver
    Inherits AbstractExcelResolver

    Protected Overloads Overrides Sub InitializeMetadata()
        Dim a = New action_chart_chartobjects(0)
        ' Each action gets its own parameter instance. This p is not shared with the worksheet
        ' action, which builds p2 below.
        Dim p = New ElementResolverParameter("Index", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

        Dim b = New action_worksheet_chartobjects(0)
        Dim p2 = New ElementResolverParameter("Index", ObjectType.Id, False)
        b.Add(p2)
        _actions.Add(b)
    End Sub
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChartObjects"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-separated subject type ids, one per registered action. For example, a
            ' worksheet result matches the second entry and is handled by
            ' action_worksheet_chartobjects.
            Return ExcelChartType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.chartobjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "chartobjects"
        End Get
    End Property

    '////////////////////////////////////////////

    Public Class action_chart_chartobjects
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With zero arguments the collection is returned. With one argument,
            ' ScriptUtils.ParseAccessorParam turns it into the index passed to ChartObjects. Two
            ' or more arguments match neither branch, so this call does not mark the accessor
            ' resolved.
            If accessor.Has0Params Then
                With accessor.prev.result.Obj
                    Dim val = .ChartObjects
                    accessor.result = ObjectType.Result(val)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has1Params Then
                With accessor.prev.result.Obj
                    Dim val = .ChartObjects(ScriptUtils.ParseAccessorParam(accessor.param1))
                    accessor.result = ObjectType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_chartobjects
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This test is the only difference from the chart action: it accepts a previous result
            ' of the worksheet type.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                With accessor.prev.result.Obj
                    Dim val = .ChartObjects
                    accessor.result = ObjectType.Result(val)
                    accessor.resolved = True
                End With
                
            ElseIf accessor.Has1Params Then
                With accessor.prev.result.Obj
                    Dim val = .ChartObjects(ScriptUtils.ParseAccessorParam(accessor.param1))
                    accessor.result = ObjectType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
