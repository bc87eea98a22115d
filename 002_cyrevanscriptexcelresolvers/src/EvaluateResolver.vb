' Gives scripts an Evaluate step on an Excel application, chart or worksheet, and is exported
' through MEF as an IElementResolver. InitializeMetadata registers three nested actions, one for
' each subject type, and each declares a single Name parameter. Each action's CanHandle compares
' its own subject type id with the type id of the previous step's result, so only one of the three
' can accept a given result. The accepting action's Execute passes the parsed first parameter to
' that object's Evaluate and wraps the return value as an ObjectType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class EvaluateResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds one action for each subject type named in SubjectTypeIds, in the same order:
    ''' application, chart, worksheet. Each action gets a Name parameter of ObjectType, and each is
    ''' constructed with Nothing for its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_application_evaluate = New action_application_evaluate(Nothing)
        Dim prm As ElementResolverParameter
        prm = New ElementResolverParameter("Name", ObjectType.Id, False)
        action.Add(prm)
        _actions.Add(action)

        Dim action2 As action_chart_evaluate = New action_chart_evaluate(Nothing)
        Dim prm2 As ElementResolverParameter
        prm2 = New ElementResolverParameter("Name", ObjectType.Id, False)
        action2.Add(prm2)
        _actions.Add(action2)

        Dim action3 As action_worksheet_evaluate = New action_worksheet_evaluate(Nothing)
        Dim prm3 As ElementResolverParameter
        prm3 = New ElementResolverParameter("Name", ObjectType.Id, False)
        action3.Add(prm3)
        _actions.Add(action3)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Evaluate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of three subject type ids. Keep it in step with
            ' InitializeMetadata, because a subject listed here with no matching action has no
            ' CanHandle that accepts it.
            Return ExcelApplicationType.Id & "," & ExcelChartType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can use the resolver's type id without an instance. TypeId returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.evaluate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "evaluate"
        End Get
    End Property

    Public Class action_application_evaluate
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes a label, application, then the subject type id, then ObjectType as the result
            ' type id. The chart and worksheet siblings differ only in the label and the subject
            ' id.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous step produced an Excel application. Chart and
            ' worksheet results are left to the sibling actions.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim excelObj = accessor.prev.result.Obj

            ' The first accessor parameter goes through ScriptUtils.ParseAccessorParam, and the
            ' parsed value is what Evaluate receives.
            Dim name1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = excelObj.Evaluate(name1)

            ' Stores the wrapped value on the accessor and marks it resolved, then returns that
            ' same result object.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

    Public Class action_chart_evaluate
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only chart results; the Execute below follows the same steps as the
            ' application action.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim excelObj = accessor.prev.result.Obj

            Dim name1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = excelObj.Evaluate(name1)

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

    Public Class action_worksheet_evaluate
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only worksheet results; the evaluation, wrapping and resolved flag are the
            ' same as in the other two actions.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim excelObj = accessor.prev.result.Obj

            Dim name1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = excelObj.Evaluate(name1)

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
