' Reads the Hwnd member from an application element and returns it wrapped as an integer result.
' The single nested action accepts a step only when the previous result carries the application
' type id. Its Execute reads the member by late binding; this resolver has no setter path.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class HwndResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so the application type is the only subject this resolver
        ' accepts.
        _actions.Add(New action_application_hwnd(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Hwnd"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the shared IntegerType, not an Excel-specific type. Later steps
            ' therefore see the integer type id.
            Return IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.hwnd"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hwnd"
        End Get
    End Property
    Class action_application_hwnd
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check is an exact comparison with the application type id. Any other previous
            ' result type makes CanHandle return False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' prev is declared As Object, so Hwnd is looked up at run time. The raw value is then
            ' wrapped with IntegerType.Result, and the step is flagged as resolved.
            Dim val As Object = prev.Hwnd
            accessor.result = IntegerType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
