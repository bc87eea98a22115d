' Reads the RecordRelative flag of an Excel application into a script boolean. One action is
' registered, and its CanHandle admits it only when the previous result has the application type
' id. Execute reads the property, wraps it with BooleanType.Result and marks the element resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' 相对记录
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RecordRelativeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_application_recordrelative As action_application_recordrelative = New action_application_recordrelative(0)
        Me._actions.Add(action_application_recordrelative)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RecordRelative"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.recordrelative"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "recordrelative"
        End Get
    End Property

    Public Class action_application_recordrelative
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Uses the application type id as subject and BooleanType.Id as result, the same ids
            ' the outer class reports.
            MyBase.New("application", attributes, cyrevan.script.excel.ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact string comparison of type ids; a previous result of any other type makes
            ' CanHandle return False.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute does not check isSettingValue, so the property is read on every call and
            ' nothing is ever assigned through this action.
            Dim o = accessor.prev.result.Obj
            Dim v = o.RecordRelative
            ' The raw value is wrapped by BooleanType.Result, so the result here is the flag and
            ' no longer the application, unlike the setters elsewhere in these resolvers.
            accessor.result = BooleanType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
