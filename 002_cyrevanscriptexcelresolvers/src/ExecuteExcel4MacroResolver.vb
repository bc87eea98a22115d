' Lets a script call ExecuteExcel4Macro on an Excel application object and hand back whatever it
' returns as a generic object result. InitializeMetadata registers a single application action
' with one string parameter named "String". CanHandle accepts the step only when the previous
' result carries the application type id. Execute takes the parsed first accessor parameter,
' passes it to the application and wraps the return value with ObjectType. The macro call can
' return any kind of value, so the declared result type is ObjectType rather than a specific type.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' Executes a Microsoft Excel 4.0 macro function.
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ExecuteExcel4MacroResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim application_ExecuteExcel4MacroAction As New action_application_executeexcel4macro(000)
        ' Execute reads the parameter declared here back from accessor.param1. Adding more
        ' parameters would need matching reads there.
        application_ExecuteExcel4MacroAction.Add( _
            New ElementResolverParameter("String", StringType.Id, False))
        _actions.Add(application_ExecuteExcel4MacroAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ExecuteExcel4Macro"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.executeexcel4macro"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "executeexcel4macro"
        End Get
    End Property

    Public Class action_application_executeexcel4macro
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and its result must exist. Any other subject type makes
            ' this action decline.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The brackets are needed because String is a Visual Basic keyword. The raw parameter
            ' is converted by ScriptUtils.ParseAccessorParam before it is passed on.
            Dim [String] = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result = obj.ExecuteExcel4Macro([String])

            ' The return value is wrapped as ObjectType whatever its actual type, which matches
            ' ResultTypeIds.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
