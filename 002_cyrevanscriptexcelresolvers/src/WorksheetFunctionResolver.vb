' Resolves an Excel application object to its WorksheetFunction object. The single action runs
' only when the previous result carries the application type id. It reads WorksheetFunction from
' the wrapped object and wraps it in ExcelWorksheetFunctionType. That type id is the subject
' WorkDayResolver accepts, so a chain goes application, then worksheetfunction, then workday.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the Worksheet Function Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WorksheetFunctionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim application_worksheetfunction = New action_application_worksheetfunction(0)
        ' This is the only registered action, matching the single subject type listed in
        ' SubjectTypeIds.
        _actions.Add(application_worksheetfunction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WorksheetFunction"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Downstream resolvers such as WorkDayResolver list this id as their subject type.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.worksheetfunction"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "worksheetfunction"
        End Get
    End Property

    ''' <summary>Represents the Worksheet Function Application Resolver Action.<para/></summary>
    Public Class action_application_worksheetfunction
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWorksheetFunctionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The gate is the previous result's type id alone; accessor parameters play no part.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The returned object becomes the subject that WorkDayResolver's action calls WorkDay
            ' on.
            Dim result = obj.WorksheetFunction
            accessor.result = ExcelWorksheetFunctionType.Result(result)
            ' Flags the accessor as handled once the wrapped result has been stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
