' Exposes CreateSummary on a scenarios object taken from the previous script step. The single
' registered action names a report type and result cells as its parameters. Execute calls
' CreateSummary with none, one or both of them and wraps whatever comes back as a generic object
' result, matching the plain object type given in ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CreateSummaryResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim item As New action_scenarios_createsummary(Nothing)
        Dim param As ElementResolverParameter
        ' The parameters are listed in the order Execute reads param1 and param2. ReportType
        ' carries its own Excel enumeration type id.
        param = New ElementResolverParameter("ReportType", ExcelXlSummaryReportTypeType.Id, False)
        item.Add(param)

        param = New ElementResolverParameter("ResultCells", ObjectType.Id, False)
        item.Add(param)

        _actions.Add(item)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreateSummary"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelScenariosType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is declared only as a plain object type, so a later step cannot recognise it by a
    ''' specific Excel type id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.createsummary"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "createsummary"
        End Get
    End Property

    Public Class action_scenarios_createsummary
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the preceding accessor's result carries the scenarios type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Prev.result.TypeId = ExcelScenariosType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Unlike the other two resolvers here, a zero-argument call is handled and calls
        ''' CreateSummary with no arguments. More than two arguments matches no branch, so resolved
        ''' stays unchanged and the existing accessor.result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim scenarios = accessor.Prev.result.Obj
                Dim action = scenarios.CreateSummary()
                ' ObjectType.Result wraps the return value without an Excel-specific type id,
                ' which matches the result type passed to this action's base constructor.
                accessor.result = ObjectType.Result(action)
                accessor.resolved = True
            Else If accessor.Has1Params Then
                Dim scenarios = accessor.Prev.result.Obj
                Dim reportType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim action = scenarios.CreateSummary(reportType)
                accessor.result = ObjectType.Result(action)
                accessor.resolved = True
            Else If accessor.Has2Params Then
                Dim scenarios = accessor.Prev.result.Obj
                Dim reportType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim resultCells As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim action = scenarios.CreateSummary(reportType, resultCells)
                accessor.result = ObjectType.Result(action)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
