' Exposes a pivot table's ConvertToFormulas method as a scriptable command that takes one Boolean
' argument and yields no value. The exported resolver registers one action. CanHandle accepts the
' call when the previous value in the chain is a pivot table. Execute invokes the method on that
' object and records an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
    Public Class ConvertToFormulasResolver
    Inherits AbstractExcelResolver


#Region "Actions"
    Protected Overrides Sub InitializeMetadata()

        Dim action_pivottable_converttoformulas As New action_pivottable_converttoformulas(ResolverActionAttributes.None)
        ' ConvertFilters is the only parameter and is declared Boolean.
        Dim prm_pivottable_converttoformulas_1 As New ElementResolverParameter("ConvertFilters", BooleanType.Id)
        action_pivottable_converttoformulas.Add(prm_pivottable_converttoformulas_1)

        _actions.Add(action_pivottable_converttoformulas)

    End Sub

#End Region


#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ConvertToFormulas"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType marks the member as producing no usable value, and Execute matches this by
            ' storing EmptyType.Result().
            Return EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.converttoformulas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ConvertToFormulasResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "converttoformulas"
        End Get
    End Property

#End Region


#Region "Action Definitions"

    Public Class action_pivottable_converttoformulas
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object

            Dim pivottable As Object = accessor.prev.result.Obj
            Dim ConvertFilters As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The method is called through late binding, and any value ConvertToFormulas returns
            ' is discarded.
            pivottable.ConvertToFormulas(ConvertFilters)
            accessor.result = EmptyType.Result()
            ' Because resolved is set after the call, an exception thrown by ConvertToFormulas
            ' propagates before the accessor is marked resolved.
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region


End Class
