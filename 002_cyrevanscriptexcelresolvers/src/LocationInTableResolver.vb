' Gives scripts read access to the LocationInTable property of an Excel range. One action is
' registered. Its CanHandle accepts a step whose previous result carries the range type id. Its
' Execute reads the property from the wrapped object and returns it through
' ExcelXlLocationInTableType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LocationInTableResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actionRange = New action_range_locationintable(Nothing)
        _actions.Add(actionRange)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            return "LocationInTable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            return ExcelXlLocationInTableType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            return "excel.locationintable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            return Id
        End Get
    End Property

    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "locationintable"
        End Get
    End Property

    
    Class action_range_locationintable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelXlLocationInTableType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            ' A subject of any other type, including other Excel objects, makes CanHandle return
            ' False.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            ' Execute has no isSettingValue branch. Even when the accessor is in assignment mode,
            ' the step only reads the property and never writes it.
            Dim apply = accessor.prev.result.Obj
            Dim value = apply.LocationInTable
            ' The raw value is handed to ExcelXlLocationInTableType.Result, which becomes the
            ' accessor result; resolved is then set to mark the step done.
            accessor.result = ExcelXlLocationInTableType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    
    End Class

End Class
