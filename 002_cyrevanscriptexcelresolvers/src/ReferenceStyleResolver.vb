' Gets or sets the ReferenceStyle of an Excel application. The single registered action accepts
' only results with the application type id. On a write it passes AnyVal through
' ScriptUtils.UndoubleQuotes and assigns the resulting String. On a read it wraps the value with
' ExcelXlReferenceStyleType.Result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' 引用方式
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ReferenceStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_application_referencestyle As action_application_referencestyle = New action_application_referencestyle(0)
        ' One action covers the only supported subject, the application.
        Me._actions.Add(action_application_referencestyle)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReferenceStyle"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type id is ExcelXlReferenceStyleType's, matching the wrapper Execute uses
            ' on reads.
            Return cyrevan.script.excel.ExcelXlReferenceStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.referencestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "referencestyle"
        End Get
    End Property

    Public Class action_application_referencestyle
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids here match SubjectTypeIds and ResultTypeIds, so both places
            ' must change together.
            MyBase.New("application", attributes, cyrevan.script.excel.ExcelApplicationType.Id, cyrevan.script.excel.ExcelXlReferenceStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact match on the application type id; anything else makes CanHandle return False.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the Double setters in the rectangle resolvers, the value is taken through
                ' AnyVal and UndoubleQuotes and typed as String before assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.ReferenceStyle = val
                ' The application stays the result after a write, so the assigned value is not
                ' echoed back.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim v = o.ReferenceStyle
                ' Reads are wrapped with the reference style type's Result, not a plain string or
                ' object result.
                accessor.result = ExcelXlReferenceStyleType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
