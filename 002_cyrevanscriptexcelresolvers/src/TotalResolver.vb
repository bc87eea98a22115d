' Resolves the Total member of an Excel list column into an Excel range, read-only. Unlike the
' property resolvers built on AbstractExcelResolver, this class derives from
' AbstractExcelCollectionResolver. MEF still exports it as an IElementResolver. InitializeMetadata
' registers one action, which checks that the prior result is a list column and then wraps that
' column's Total as an ExcelRangeType result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TotalResolver : Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_listcolumn_total = New action_listcolumn_total(0)
        _actions.Add(action_listcolumn_total)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Total"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListColumnType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type is ExcelRangeType, so the value read is wrapped with
            ' ExcelRangeType.Result rather than ObjectType.
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.total"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "total"
        End Get
    End Property

    Public Class action_listcolumn_total : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ExcelRangeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only ExcelListColumnType.Id is accepted. For example, a previous result typed
            ' ExcelListObjectType.Id returns False.
            If (accessor.prev.result.TypeId = ExcelListColumnType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This is always a read, because accessor.isSettingValue is never consulted.
            Dim objpart = (accessor.prev.result.Obj)
            Dim obj = objpart.Total
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
