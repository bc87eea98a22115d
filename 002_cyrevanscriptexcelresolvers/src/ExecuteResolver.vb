' Runs the Execute method on either an Excel action or a smart tag action and produces an empty
' result. Two nested action classes are registered, one per subject type, and SubjectTypeIds lists
' both ids joined by a comma. For each step, the accessor holds the previous result. Each action's
' CanHandle tests for its own type id, and the matching Execute calls the method and marks the
' accessor resolved. Neither action declares parameters.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' 执行动作
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ExecuteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Each subject type gets its own action class. The two classes differ only in the type id
        ' they accept and the name passed to the base constructor.
        Dim action_ExecuteAction As New action_action_execute(000)
        _actions.Add(action_ExecuteAction)
        Dim smarttagaction_ExecuteAction As New action_smarttagaction_execute(000)
        _actions.Add(smarttagaction_ExecuteAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Execute"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The result is a comma-separated list of both subject ids. A further subject type
            ' would be appended the same way, together with a matching action class.
            Return ExcelActionType.Id & "," & ExcelSmartTagActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.execute"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "execute"
        End Get
    End Property

    Public Class action_action_execute
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("action", attributes, ExcelActionType.Id, EmptyType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and its result must be set before this check.
            If accessor.prev.result.TypeId = ExcelActionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The method is called only for its side effect, and any value it returns is
            ' discarded.
            obj.Execute()

            ' An EmptyType result matches ResultTypeIds, so a following step sees an empty-typed
            ' result rather than the subject.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
    Public Class action_smarttagaction_execute
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, EmptyType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The steps are the same as in the action variant; only the accepted subject type
            ' differs.
            obj.Execute()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
