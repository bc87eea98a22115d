' Dispatches a script Calculate call to one of three subject kinds produced by the previous step:
' the application, a range or a worksheet. InitializeMetadata registers one action per kind. Each
' CanHandle compares against a different type id, so at most one action accepts a given step and
' registration order does not decide between them. The application and worksheet calls run only
' for their effect and yield an empty result. The range call's return value is wrapped as a
' generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_application_calculate = New action_application_calculate(Nothing)
        _actions.Add(action_application_calculate)

        Dim action_Range_calculate = New action_range_calculate(Nothing)
        _actions.Add(action_Range_calculate)

        Dim action_worksheet_calculate = New action_worksheet_calculate(Nothing)
        _actions.Add(action_worksheet_calculate)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Calculate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joined with commas, e.g. "<application id>,<range id>,<worksheet id>", listing every
            ' subject that one of the actions accepts.
            Return ExcelApplicationType.Id + "," + ExcelRangeType.Id + "," + ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculate"
        End Get
    End Property
    Public Class action_application_calculate
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Declared with EmptyType as its result, matching the empty result Execute returns.
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub



        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            ' The application object's Calculate is invoked with no arguments, and any return
            ' value is not kept.
            [object].Calculate()

            accessor.result = EmptyType.Result()

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_range_calculate
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Unlike the other two actions, this one declares ObjectType as its result, because
            ' the range call's return value is passed on.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub



        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            ' Whatever Calculate returns on the range is kept and wrapped, so a later step can
            ' work with it as an object.
            Dim xlobject = [object].Calculate()
            accessor.result = ObjectType.Result(xlobject)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_worksheet_calculate
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Worksheet calculation keeps no return value and resolves to an empty result, as the
            ' application action does.
            Dim [object] = accessor.prev.result.Obj
            [object].Calculate()

            accessor.result = EmptyType.Result()

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
