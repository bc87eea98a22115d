' Adds a parameterless SetPhonetic call to scripts for values whose type id is ExcelRangeType.Id.
' The class is exported through MEF as an IElementResolver and registers a single nested action in
' InitializeMetadata. That action's CanHandle looks only at the type id of the preceding element's
' result. Its Execute calls SetPhonetic on the wrapped object by late binding, then closes the
' step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SetPhoneticResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attributes argument is Nothing, so the action is defined only by the subject key
        ' "range" and the subject and result type ids passed to its base constructor.
        Dim action_range_setphonetic = New action_range_setphonetic(Nothing)
        _actions.Add(action_range_setphonetic)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetPhonetic"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setphonetic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setphonetic"
        End Get
    End Property

    Public Class action_range_setphonetic
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous element's result type id decides the match; the resolver, scope
            ' and context arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' result is declared As Object, so SetPhonetic is bound by name at run time, and an object
        ''' without that member fails only when the call runs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result
            Dim result As Object = accessor.prev.result.Obj

            ' do it
            result.SetPhonetic()


            ' return empty
            accessor.result = EmptyType.Result()
            ' The step is marked resolved with an empty result, so the range itself is not handed
            ' on as this step's value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
