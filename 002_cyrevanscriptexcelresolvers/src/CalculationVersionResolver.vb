Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that gathers IElementResolver parts picks it up without an explicit
''' reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public class CalculationVersionResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' The application and a workbook both have this member. Both report an integer, so a single
    ''' result type id serves the two actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Each action gets Nothing for its attributes. The actions go into _actions in this order:
        ' the application action first, then the workbook action.
        Dim a_application_calculationversion As New action_application_calculationversion(Nothing)
        _actions.Add(a_application_calculationversion)
        Dim a_workbook_calculationversion As New action_workbook_calculationversion(Nothing)
        _actions.Add(a_workbook_calculationversion)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculationVersion"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins two type ids with a comma, one for each subject that this resolver accepts and
            ' that its two actions cover.
            Return ExcelApplicationType.Id + "," + ExcelWorkbookType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id 
        End Get
    End Property
    ''' <summary>
    ''' Shared, so callers can get the id without an instance. TypeId returns this same value, so
    ''' the class and its instances report one identical string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculationversion"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculationversion"
        End Get
    End Property
    Public Class action_application_calculationversion
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id , IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Chooses the action by the type id of the previous element's result. If that result
            ' is an Excel application, this action takes it. Any other type returns False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Read-only. There is no isSettingValue branch, so an assignment runs this read and the
        ''' value is dropped.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' CalculationVersion is read from whatever object the previous element produced.
            ' CanHandle has already checked that this object's type id is the application type.
            Dim obj = accessor.prev.result.Obj
            Dim ret = obj.CalculationVersion
            ' The conversion of the returned value is left to IntegerType.Result.
            accessor.result = IntegerType.Result(ret)
            ' Marks the accessor as resolved only after its result has been stored, and the same
            ' value is also returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_workbook_calculationversion
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id , IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This is the same test as the application action, but it matches the workbook type
            ' id, so exactly one of the two actions matches a given subject.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The value is read from the workbook object itself, independently of the
            ' application-level action above.
            Dim ret = obj.CalculationVersion
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End class
