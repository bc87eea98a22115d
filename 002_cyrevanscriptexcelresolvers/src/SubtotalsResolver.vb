' Exposes a Subtotals member on pivot field values to the script engine, for both reading and
' assigning. The resolver is exported through MEF as an IElementResolver. It describes itself by
' name, type ids and image key, and registers one action in InitializeMetadata. At run time the
' engine uses that action's CanHandle to check that the preceding result is a pivot field. It then
' calls Execute, which reads or writes Subtotals on the wrapped object with either no argument or
' one index argument.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class SubtotalsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionPivotfieldSubtotals As New action_pivotfield_subtotals(0)
        ' Declares the single Index argument that Execute reads as param1. Its type is the generic
        ' object type id, so Execute passes it through ParseAccessorParam instead of expecting a
        ' particular type.
        Dim parameterIndex As New cyrevan.script.common.ElementResolverParameter("Index", cyrevan.script.common.ObjectType.Id, False)
        actionPivotfieldSubtotals.Add(parameterIndex)
        Me._actions.Add(actionPivotfieldSubtotals)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Subtotals"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.subtotals"
        End Get
    End Property

    Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "subtotals"
        End Get
    End Property


    Public Class action_pivotfield_subtotals
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Whether the action applies depends only on the type id of the preceding result, so
            ' any subject other than a pivot field is rejected.
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Writes and reads accept the same argument shapes. Zero params address the whole
            ' Subtotals member, and one param addresses Subtotals(p1). With any other count
            ' resolved is not set, and whatever accessor.result already held is returned.
            If (accessor.isSettingValue) Then
                ' The assigned value is read through AnyVal and passed through UndoubleQuotes
                ' before being stored, so it reaches the wrapped object as a String.
                Dim value As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                If (accessor.Has0Params) Then
                    accessor.prev.result.Obj.Subtotals = value
                    ' After a write the result stays the pivot field itself, so a chained
                    ' expression continues on the same subject rather than on the assigned value.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                ElseIf (accessor.Has1Params) Then
                    Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                    accessor.prev.result.Obj.Subtotals(p1) = value
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End If
            Else
                If (accessor.Has0Params) Then
                    Dim res As Object = accessor.prev.result.Obj.Subtotals
                    ' Reads are wrapped as a generic object result, which matches the
                    ' ResultTypeIds the resolver advertises.
                    accessor.result = cyrevan.script.common.ObjectType.Result(res)
                    accessor.resolved = True
                ElseIf (accessor.Has1Params) Then
                    Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim res As Object = accessor.prev.result.Obj.Subtotals(p1)
                    accessor.result = cyrevan.script.common.ObjectType.Result(res)
                    accessor.resolved = True
                End If
            End If
            Return accessor.result
        End Function

    End Class

End Class
