' Lets scripts read or assign the Boolean PreserveColumnInfo on values whose type id is
' ExcelQueryTableType.Id. The resolver class describes itself through fixed metadata and registers
' one nested action. When the previous chain result is a query table, that action's Execute either
' sets the property on the wrapped object or returns its current value as a Boolean result. Both
' paths mark the accessor as resolved before returning.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PreserveColumnInfoResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Exactly one action is registered, and it has no special attributes.
        _actions.Add(New action_querytable_preservecolumninfo(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PreserveColumnInfo"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.preservecolumninfo"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "preservecolumninfo"
        End Get
    End Property

    Class action_querytable_preservecolumninfo
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action accepts a step only when the preceding result's type id is the
            ' query-table id; the read and write cases are separated inside Execute.
            Return accessor.prev.result.TypeId = ExcelQueryTableType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '' SET PROPERTY
            If accessor.isSettingValue Then
                ' The assigned value comes from accessor.value.BooleanVal after it passes through
                ' ScriptUtils.UndoubleQuotes.
                Dim param1 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' Late binding resolves PreserveColumnInfo by name at run time on the wrapped
                ' object, so a missing member only fails when this line runs.
                obj.PreserveColumnInfo = param1
                ' After a set, the result stays the query table that was the subject, which lets a
                ' chained expression continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            '' GET PROPERTY
            Dim p = accessor.prev.result.Obj
            Dim result = p.PreserveColumnInfo
            ' The read path returns the property wrapped by BooleanType.Result, which matches
            ' ResultTypeIds.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
