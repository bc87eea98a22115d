' Exposes a parameterless script step that reads the late-bound QueryTable property from either a
' list object or a range and wraps it as a query-table result. The two actions share the same
' Execute body and differ only in the subject type id they accept. InitializeMetadata registers
' both actions, so each subject kind has a matching handler, and SubjectTypeIds advertises both
' kinds together.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class QueryTableResolver
    Inherits AbstractExcelResolver

    Public Class action_listobject_querytable
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelQueryTableType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Each action accepts only its own subject type id, so for a given previous result at
            ' most one of the two actions reports that it can handle it.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' obj is declared as Object, so the QueryTable property is read at run time, and a
            ' subject without that member raises an exception here.
            Dim retVal = obj.QueryTable
            ' The value is tagged with ExcelQueryTableType whichever subject it came from, so
            ' list-object and range inputs yield the same result type.
            accessor.result = ExcelQueryTableType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_range_querytable
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelQueryTableType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' This body is the same as the list-object action's. Only CanHandle separates the two,
            ' so a change to one Execute usually needs the same change in the other.
            Dim retVal = obj.QueryTable
            accessor.result = ExcelQueryTableType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' No parameters are added to either action, because QueryTable is read as a property with no
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action As New action_listobject_querytable(Nothing)
        _actions.Add(_action)

        Dim _action2 As New action_range_querytable(Nothing)
        _actions.Add(_action2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "QueryTable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined with a comma, one entry for each action registered above:
            ' the list-object id followed by the range id.
            Return ExcelListObjectType.Id + "," + ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.querytable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "querytable"
        End Get
    End Property

End Class
