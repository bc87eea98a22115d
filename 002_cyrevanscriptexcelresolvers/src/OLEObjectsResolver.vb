' Returns the OLEObjects member of an Excel chart or worksheet, either whole or indexed by one
' argument. InitializeMetadata registers one action per subject and gives each an Index parameter.
' Each action's CanHandle matches its own subject type id. Execute picks a branch by how many
' parameters the accessor carries: with none it reads the member, and with one it passes the
' parsed index to the member. Both branches wrap the value as the generic object type rather than
' an Excel-specific type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class OLEObjectsResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLEObjects"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            id += ExcelChartType.Id
            ' Two subjects joined as "chart id,worksheet id"; each one has its own action
            ' registered below.
            id += "," + ExcelWorksheetType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is the generic object type, so elements after this one match on
            ' ObjectType.Id, not on an Excel collection or item type.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oleobjects"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oleobjects"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'chart-(oleobjects [, index])
        Dim action_chart_oleobjects As New action_chart_oleobjects(ResolverActionAttributes.None)
        ' Index is declared as the generic object type, so the declaration does not restrict the
        ' kind of value a script may pass.
        Dim action_chart_oleobjects_param1 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_chart_oleobjects.Add(action_chart_oleobjects_param1)

        _actions.Add(action_chart_oleobjects)

        'worksheet-(oleobjects [, index])
        Dim action_worksheet_oleobjects As New action_worksheet_oleobjects(ResolverActionAttributes.None)
        Dim action_worksheet_oleobjects_param1 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_worksheet_oleobjects.Add(action_worksheet_oleobjects_param1)

        _actions.Add(action_worksheet_oleobjects)

    End Sub

#Region "RESOLVER ACTIONS"

    'chart-(oleobjects [, index])
    Public Class action_chart_oleobjects
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No arguments: the whole OLEObjects value is returned.
            If accessor.Has0Params Then
                Dim prevObj As Object = accessor.prev.result.Obj

                Dim ret As Object = prevObj.OLEObjects

                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                ' One argument: the index is parsed from the accessor and used for a single
                ' lookup.
                Dim prevObj As Object = accessor.prev.result.Obj
                ' ParseAccessorParam turns the raw accessor parameter into the value passed on to
                ' the late-bound call.
                Dim index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' Indexed late-bound access, evaluated at run time against the chart object; the
                ' parsed index is passed through unchanged.
                Dim ret As Object = prevObj.OLEObjects(index)

                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True

            End If

            ' When the accessor has more than one parameter neither branch runs, so the result is
            ' returned as it stood and resolved is left unchanged.
            Return accessor.result
        End Function

    End Class

    'worksheet-(oleobjects [, index])
    Public Class action_worksheet_oleobjects
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same parameter-count dispatch as the chart action, applied to a worksheet subject.
            If accessor.Has0Params Then
                Dim prevObj As Object = accessor.prev.result.Obj

                Dim ret As Object = prevObj.OLEObjects

                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                Dim prevObj As Object = accessor.prev.result.Obj
                Dim index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' The parsed index goes straight to the worksheet's OLEObjects member through late
                ' binding.
                Dim ret As Object = prevObj.OLEObjects(index)

                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True

            End If

            ' As in the chart action, other parameter counts leave the accessor untouched.
            Return accessor.result
        End Function

    End Class

#End Region

End Class
