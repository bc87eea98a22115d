' Exposes a readable and writable Boolean member named FillAdjacentFormulas on query-table values
' in the script engine. The MEF Export attribute publishes the class as an IElementResolver, and
' InitializeMetadata registers its single nested action. The metadata properties declare a
' query-table subject, a Boolean result and the resolver id. At run time the action first confirms
' that the preceding element produced a query table, then either writes the supplied Boolean or
' reads the current one, depending on whether the accessor is assigning.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FillAdjacentFormulasResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles both directions of access: accessor.isSettingValue chooses the write path or the
    ''' read path, and both paths mark the accessor resolved.
    ''' </summary>
    Public Class action_querytable_filladjacentformulas : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "querytable", the subject type id and the Boolean result id passed here must
            ' match the outer resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a preceding result tagged with the query-table type id is accepted; any other
            ' subject falls through to False.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The supplied Boolean is passed through ScriptUtils.UndoubleQuotes before it is
                ' stored on the wrapped object.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.FillAdjacentFormulas = value
                ' After a write, the result is the query table itself rather than a Boolean, so
                ' the expression still yields its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim res = accessor.prev.result.Obj.FillAdjacentFormulas
                ' On a read, the raw property value is wrapped as a BooleanType result.
                accessor.result = BooleanType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_querytable_filladjacentformulas(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FillAdjacentFormulas"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.filladjacentformulas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "filladjacentformulas"
        End Get
    End Property
End Class
