' Gives scripts read-only access to the TotalLevels member of an Excel pivot field. MEF exports
' the class as an IElementResolver, and InitializeMetadata registers one action. That action
' claims an element only when the preceding result is a pivot field. It then reads TotalLevels and
' wraps the value as an ObjectType result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types


<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TotalLevelsResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_pivotfield_totallevels = New action_pivotfield_totallevels(0)
        _actions.Add(action_pivotfield_totallevels)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name matches the member read on the subject object, objpart.TotalLevels.
            Return "TotalLevels"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.totallevels"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "totallevels"
        End Get
    End Property

    Public Class action_pivotfield_totallevels : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match rests only on the previous result's TypeId equalling
            ' ExcelPivotFieldType.Id. For example, a pivot-table result is rejected.
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Execute has one path: it always reads, whatever accessor.isSettingValue holds.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objpart = (accessor.prev.result.Obj)
            Dim obj = objpart.TotalLevels
            accessor.result = ObjectType.Result(obj)
            ' Sets resolved and returns the same object that is stored in accessor.result, so the
            ' return value and the accessor agree.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
