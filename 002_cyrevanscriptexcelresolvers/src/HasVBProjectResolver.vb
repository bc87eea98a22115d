' Reads the HasVBProject flag of a workbook object for the script engine and is exported through
' MEF as an IElementResolver. Its one action accepts a chain whose previous result carries the
' workbook type id. It reads the property through late binding and wraps the value as a boolean
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HasVBProjectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registers the only action, with Nothing passed as its attributes.
        Dim a1 As New action_workbook_hasvbproject(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasVBProject"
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
    ''' Shared id that TypeId mirrors, so the resolver can be referred to without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasvbproject"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasvbproject"
        End Get
    End Property
#Region "actions"

    Public Class action_workbook_hasvbproject
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only when the preceding element's result has the workbook type id.
            If Not accessor.Prev.Result.TypeId = ExcelWorkbookType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' There is no branch on isSettingValue: every call, an assignment included, reads the
            ' property and never writes it.
            Dim workbook As Object = accessor.Prev.Result.Obj
            Dim value = workbook.HasVBProject
            ' The workbook's flag is wrapped through BooleanType.Result, so the next chain element
            ' sees the boolean type id.
            accessor.result = cyrevan.script.common.BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region

End Class
