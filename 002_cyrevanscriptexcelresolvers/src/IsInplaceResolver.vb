' Exposes the IsInplace member of a workbook object to the script engine as a boolean-valued
' element. The Export attribute publishes the class through MEF as an IElementResolver, so
' composition discovers it. InitializeMetadata registers a single nested action. That action's
' CanHandle tests the subject type, and its Execute reads the member from the previous accessor's
' result and writes a boolean result back onto the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsInplaceResolver
    Inherits AbstractExcelResolver


    Public Class action_workbook_isinplace
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the preceding element resolved to the workbook type id; any other
        ''' subject is declined here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim Obj As Object = accessor.prev.result.Obj
            ' Obj is typed Object, so this member access is late bound and looked up at run time
            ' on whatever object the previous result holds.
            Dim Result As Object = Obj.IsInplace
            accessor.result = BooleanType.Result(Result)
            ' The flag is set and the same wrapped value stored on the accessor is returned,
            ' keeping accessor state and return value identical.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_isinplace As New action_workbook_isinplace(ResolverActionAttributes.None)
        _actions.Add(action_workbook_isinplace)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IsInplace"
        End Get
    End Property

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

    ''' <summary>
    ''' Shared so callers can read the id without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.isinplace"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "isinplace"
        End Get
    End Property

End Class
