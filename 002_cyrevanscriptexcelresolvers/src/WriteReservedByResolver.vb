' Reads the WriteReservedBy property of an Excel workbook for the script resolver chain. The
' single action accepts a previous result typed as a workbook. It reads the property from the
' wrapped object, converts it with CStr, and stores it as a string result. There is no setter
' path, unlike WritePasswordResolver, which has the same shape.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the Write ReservedBy  Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WriteReservedByResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' [Property, Get] WriteReservedBy
        Dim action_workbook_writereservedby = New action_workbook_writereservedby(0)
        ' The only registered action, matching the workbook subject type.
        _actions.Add(action_workbook_writereservedby)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WriteReservedBy"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is a string, because Execute converts the read value with CStr.
            Return StringType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.writereservedby"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "writereservedby"
        End Get
    End Property

    Public Class action_workbook_writereservedby
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any subject other than a workbook is declined.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch, so every call reads WriteReservedBy and returns
            ' it as a string result.
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.WriteReservedBy
            accessor.result = StringType.Result(CStr(result))
            ' Marks the accessor as handled after the string result has been stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
