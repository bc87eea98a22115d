' Maps the ODBCTimeout property of an Excel application object to a script step that can be both
' read and assigned. The Export attribute makes the resolver discoverable as an IElementResolver,
' and InitializeMetadata adds its single action. That action accepts a step only when the previous
' result is an Excel application. Execute then either writes the accessor's value to ODBCTimeout
' and passes the application result through, or reads ODBCTimeout and wraps it as an integer
' result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.java

Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class ODBCTimeoutResolver
    Inherits AbstractExcelResolver

    Class action_application_odbctimeout
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' For example, a previous result carrying ExcelApplicationType.Id passes; any other
            ' type id, such as a workbook, falls through to False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                       ByVal context As ElementContext, _
                                       ByVal accessor As ElementAccessor) As Object
            ' isSettingValue chooses between the assignment branch and the read branch, and both
            ' act on the same late-bound subject.
            If accessor.isSettingValue Then
                'setter
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                ' The value starts as the accessor's integer form, goes through UndoubleQuotes and
                ' is held as a String before the late-bound assignment.
                Dim subjectObj As Object = accessor.prev.result.Obj
                subjectObj.ODBCTimeout = val
                ' After a set, the result stays the application result rather than the new
                ' timeout, so the returned value still wraps the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subjectObj As Object = accessor.prev.result.Obj
                Dim resultObj As Object = subjectObj.ODBCTimeout
                ' Whatever ODBCTimeout returns is handed to IntegerType.Result as is.
                accessor.result = IntegerType.Result(resultObj)
                accessor.resolved = True
            End If
            
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are declared, because the setter's value arrives through accessor.value
        ' instead.
        Dim a As New action_application_odbctimeout(Nothing)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ODBCTimeout"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.odbctimeout"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ODBCTimeoutResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "odbctimeout"
        End Get
    End Property

End Class
