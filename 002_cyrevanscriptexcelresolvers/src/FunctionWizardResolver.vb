' Lets a script call FunctionWizard on a range object. The one action is taken only when the
' previous chain result has the range type id. Execute reads FunctionWizard from that object and
' returns what it gives as a generic object result, matching the ObjectType declared in
' ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FunctionWizardResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New FunctionWizardResolver.action_range_functionwizard(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FunctionWizard"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.functionwizard"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "functionwizard"
        End Get
    End Property

    Public Class action_range_functionwizard
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The range subject type and object result type given here repeat SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue is not checked, so an assignment and a read both land here and
            ' perform the same access.
            Dim obj = accessor.prev.result.Obj.FunctionWizard
            ' Wrapping in ObjectType.Result and setting resolved lets the chain continue from
            ' whatever FunctionWizard returned.
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
