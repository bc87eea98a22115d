' Adds SetRange(Rng) to scripts for values whose type id is ExcelSortType.Id. InitializeMetadata
' registers one action whose single parameter is declared with the range type id. CanHandle
' matches on the previous result's type id. Execute parses param1 and forwards it by late binding
' to SetRange on the wrapped sort object, then resolves the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetRangeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_sort_setrange = New action_sort_setrange(Nothing)
        ' The parameter is declared with ExcelRangeType.Id, but Execute passes on whatever
        ' ParseAccessorParam returns for param1 without comparing its type.
        Dim param_Rng_action_sort_setrange = New ElementResolverParameter("Rng", ExcelRangeType.Id, False)
        action_sort_setrange.Add(param_Rng_action_sort_setrange)
        _actions.Add(action_sort_setrange)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSortType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setrange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setrange"
        End Get
    End Property

    Public Class action_sort_setrange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the preceding result carrying the sort type id.
            If accessor.prev.result.TypeId = ExcelSortType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' result is typed Object, so SetRange is bound by name at run time on the object produced
        ''' by the previous step.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj

            ' Parameters
            Dim Rng_param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' do it
            result.SetRange(Rng_param_1)


            ' return empty
            accessor.result = EmptyType.Result()
            ' The step ends with an empty result, so no value from the sort object is handed on.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
