' Resolves FindPrevious on an Excel range as the backward counterpart of FindNext, returning a
' range so the search can continue from the result. It derives from
' AbstractExcelCollectionResolver and registers one action that declares a single After parameter.
' CanHandle accepts the step when the preceding element is a range. Execute forwards zero or one
' parsed argument.
Imports cyrevan.script.common
Imports cyrevan.script

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class FindPreviousResolver
    Inherits AbstractExcelCollectionResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_range_findprevious(Nothing)
        ' The parameter keeps the name After even for FindPrevious; it is typed Object and parsed
        ' before use.
        a1.Add(New ElementResolverParameter("After", ObjectType.Id, False))
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FindPrevious"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.findprevious"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "findprevious"
        End Get
    End Property

    Public Class action_range_findprevious
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only zero or one argument is handled. Any other count leaves result and resolved
            ' unchanged and returns whatever result the accessor already held.
            If accessor.Has0Params() Then
                Dim obj = accessor.prev.result.Obj
                Dim ret = obj.FindPrevious()
                accessor.result = ExcelRangeType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has1Params() Then
                Dim obj = accessor.prev.result.Obj
                Dim after = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The parsed value is passed positionally as the first argument, and the return is
                ' wrapped as a range and marked resolved.
                Dim ret = obj.FindPrevious(after)
                accessor.result = ExcelRangeType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
