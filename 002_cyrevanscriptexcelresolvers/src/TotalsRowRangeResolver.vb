' Resolves the TotalsRowRange member of an Excel list object into an Excel range, read-only. Like
' TotalResolver, this class derives from AbstractExcelCollectionResolver, and MEF exports it as an
' IElementResolver. InitializeMetadata adds one action. That action accepts an element only after
' a list-object result, then reads TotalsRowRange and wraps it as an ExcelRangeType result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TotalsRowRangeResolver : Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_listobject_totalsrowrange = New action_listobject_totalsrowrange(0)
        _actions.Add(action_listobject_totalsrowrange)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TotalsRowRange"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is an Excel range, so the read value goes through
            ' ExcelRangeType.Result.
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.totalsrowrange"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "totalsrowrange"
        End Get
    End Property

    Public Class action_listobject_totalsrowrange : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelRangeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only ExcelListObjectType.Id passes. For example, a list-column result returns False
            ' here, although TotalResolver accepts it.
            If (accessor.prev.result.TypeId = ExcelListObjectType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no set branch: every call reads the member, whether or not a value is being
            ' assigned.
            Dim objpart = (accessor.prev.result.Obj)
            Dim obj = objpart.TotalsRowRange
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            ' The returned object is the same one stored in accessor.result.
            Return accessor.result
        End Function
    End Class

End Class
