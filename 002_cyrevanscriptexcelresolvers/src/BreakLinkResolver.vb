' Adds a "BreakLink" call for workbook results. The single action passes two script arguments to
' the workbook's BreakLink member and yields an empty result. InitializeMetadata declares the two
' parameters, and Execute reads them from accessor.param1 and accessor.param2.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BreakLinkResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Declares "Name" as a string and "Type" as an ExcelXlLinkTypeType value, both built with
    ''' False as the third constructor argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_workbook_breaklink(ResolverActionAttributes.None)
        Dim param As New ElementResolverParameter("Name", StringType.Id, False)
        action.Add(param)
        Dim param2 As New ElementResolverParameter("Type", ExcelXlLinkTypeType.Id, False)
        action.Add(param2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BreakLink"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' An empty result: the step performs a call and leaves nothing further to chain on.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.breaklink"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "breaklink"
        End Get
    End Property

    Public Class action_workbook_breaklink
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam before use,
            ' and the parsed values stay typed as Object.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Late-bound call by name with two positional arguments, in the order param1, param2.
            prev.BreakLink(param1, param2)
            ' EmptyType.Result() takes no value, so nothing returned by BreakLink is kept.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
