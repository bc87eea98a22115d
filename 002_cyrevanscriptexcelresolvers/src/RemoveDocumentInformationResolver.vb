' Exposes workbook.removedocumentinformation(RemoveDocInfoType) to scripts through an MEF-exported
' resolver. InitializeMetadata registers one workbook action with a single parameter, typed as the
' remove-document-info enumeration. Execute converts the first accessor parameter with
' ScriptUtils.ParseAccessorParam and passes it to RemoveDocumentInformation on the workbook from
' the previous chain element. It then yields an empty result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RemoveDocumentInformationResolver
    Inherits AbstractExcelResolver

    'workbook.removedocumentinformation(RemoveDocInfoType)
    Public Class action_workbook_removedocumentinformation
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, _
                         ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action is selected only when the previous element's result carries the workbook
            ' type id.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' param1 is read without checking the parameter count, so the script is expected to
            ' supply the argument. ParseAccessorParam converts that parameter into the value
            ' handed to the workbook.
            Dim RemoveDocInfoType_val = ScriptUtils.ParseAccessorParam(accessor.param1)
            
            o.RemoveDocumentInformation(RemoveDocInfoType_val)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim act_0 As New action_workbook_removedocumentinformation(CType(0, ResolverActionAttributes))
        ' The parameter is declared by name and by enumeration type id. Its third argument is
        ' False, as for every parameter registered in these resolvers.
        Dim param_0 As New ElementResolverParameter("RemoveDocInfoType", ExcelXlRemoveDocInfoTypeType.Id, False)
        act_0.Add(param_0)
        _actions.Add(act_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RemoveDocumentInformation"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.removedocumentinformation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "removedocumentinformation"
        End Get
    End Property

End Class
