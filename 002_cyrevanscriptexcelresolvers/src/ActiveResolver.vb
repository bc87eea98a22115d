' Resolves a step named Active, which yields a Boolean read from either a list object or a pivot
' filter. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' two actions, one for each subject type. Each action's CanHandle accepts only its own type id,
' and the two Execute bodies are the same. SubjectTypeIds lists both ids joined by commas.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActiveResolver
    Inherits AbstractExcelResolver

    Public Class action_listobject_active
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The first constructor argument names the subject kind, and the two ids are the
            ' subject and result types this action ties together.
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            ' The Active member is read on the list object, and the value goes to
            ' BooleanType.Result as it stands, without a conversion here.
            Dim obj = subject.Active
            accessor.result = BooleanType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotfilter_active
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' This action mirrors the list-object one but is keyed to the pivot-filter type id.
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim obj = subject.Active
            accessor.result = BooleanType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Both actions are added to the same _actions list; each one's CanHandle checks its own
        ' subject type id.
        Dim action0 = New action_listobject_active(0)
        _actions.Add(action0)

        Dim action1 = New action_pivotfilter_active(0)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Active"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The comma-joined string holds one id for each registered action, so a new action
            ' needs its id added here too.
            Return ExcelListObjectType.Id & "," & ExcelPivotFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.active"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "active"
        End Get
    End Property
End Class
