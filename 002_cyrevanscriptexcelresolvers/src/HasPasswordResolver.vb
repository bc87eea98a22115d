Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported through MEF as an IElementResolver, so it is found by composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasPasswordResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one workbook action. Only workbook subjects are served.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_haspassword = New action_workbook_haspassword(0)
        _actions.Add(action_workbook_haspassword)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HasPassword"
        End Get
    End Property

    ''' <summary>
    ''' The workbook is the only subject. It must equal the id passed to
    ''' action_workbook_haspassword's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.haspassword"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so instance and type-level keys match.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "haspassword"
        End Get
    End Property

    Class action_workbook_haspassword
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The "workbook" label, the workbook subject id and the boolean result id repeat what
            ' the resolver declares.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' True only when the previous result is a workbook. Any other type id returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Read-only action: there is no set branch, and the value comes straight from HasPassword
        ''' on the workbook object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.HasPassword
            ' Wrapped with BooleanType.Result, so the result carries the boolean type id declared
            ' in ResultTypeIds.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            ' Returns the same result object just stored on the accessor.
            Return accessor.result
        End Function
    End Class
End Class
