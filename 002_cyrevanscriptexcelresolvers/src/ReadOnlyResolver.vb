' Exposes a Boolean ReadOnly property for two Excel subjects, list data formats and workbooks, to
' the script engine. The MEF-exported resolver registers one nested action per subject type in
' _actions. SubjectTypeIds lists the same two type ids joined by a comma. Each action's CanHandle
' checks the TypeId of the previous result in the accessor chain. Its Execute reads ReadOnly from
' that result's object and wraps it with BooleanType.Result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ReadOnlyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Both actions are built with Nothing attributes and kept in this order, list data format
        ' first, then workbook.
        Dim action_listdataformat_readonly As New action_listdataformat_readonly(Nothing)
        _actions.Add(action_listdataformat_readonly)
        Dim action_workbook_readonly As New action_workbook_readonly(Nothing)
        _actions.Add(action_workbook_readonly)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReadOnly"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two ids are comma-separated, in the same order as the actions registered in
            ' InitializeMetadata.
            Return ExcelListDataFormatType.Id & "," & ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.readonly"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "readonly"
        End Get
    End Property

    ''' <summary>
    ''' Handles the "listdataformat" key; the subject object comes from accessor.prev.result.Obj.
    ''' </summary>
    Public Class action_listdataformat_readonly
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            End If
            Return False

        End Function
        ''' <summary>
        ''' There is no isSettingValue branch here, so the property is read and returned even when
        ''' the accessor carries a value to assign. The accessor is marked resolved either way, and
        ''' the returned object is the same one stored in accessor.result.
        ''' </summary>
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            Dim value = obj.ReadOnly
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Handles the "workbook" key, accepting only subjects whose previous result carries the
    ''' workbook type id.
    ''' </summary>
    Public Class action_workbook_readonly
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False

        End Function
        ''' <summary>
        ''' This follows the same read-only path as the list data format action, but is reached only
        ''' when the preceding result is a workbook.
        ''' </summary>
        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            Dim value = obj.ReadOnly
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class


End Class
