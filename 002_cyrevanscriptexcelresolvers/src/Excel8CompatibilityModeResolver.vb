Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported for MEF discovery. This resolver only reads a workbook's flag.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class Excel8CompatibilityModeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A public parameterless constructor lets MEF create this exported part without an importing
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers one action with no declared parameters, and Execute reads none of the accessor's
    ''' parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_workbook_excel8compatibilitymode = New action_workbook_excel8compatibilitymode(Nothing)

        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel8CompatibilityMode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns the same value through the
    ''' override.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.excel8compatibilitymode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "excel8compatibilitymode"
        End Get
    End Property

    ''' <summary>
    ''' The constructor passes ExcelWorkbookType.Id and BooleanType.Id as subject and result types,
    ''' matching the resolver's SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Public Class action_workbook_excel8compatibilitymode
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when the previous chain element resolved to a workbook;
        ''' accessor.prev and its result must be set before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch, so Execute always reads the property, even when
        ''' the accessor carries a value to set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The workbook object is the previous step's result, whose type id CanHandle checks.
            Dim excelObj = accessor.prev.result.Obj
            Dim result = excelObj.Excel8CompatibilityMode
            ' Wrapped as a Boolean result to match ResultTypeIds.
            accessor.result = BooleanType.Result(result)
            ' Setting resolved marks the accessor as handled, and the wrapped value is both stored
            ' on the accessor and returned.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
