' Resolves FindNext on an Excel range and returns another range, so searches can be chained.
' Unlike the application and worksheet-function resolvers here, it derives from
' AbstractExcelCollectionResolver. One action is registered, declaring a single After parameter.
' CanHandle accepts the step when the preceding element is a range, and Execute calls FindNext
' with zero or one parsed argument.
Imports cyrevan.script.common
Imports cyrevan.script

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class FindNextResolver
    Inherits AbstractExcelCollectionResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_range_findnext(Nothing)
        ' After is typed as Object, so the script may pass any value, and it is parsed before
        ' being forwarded.
        a1.Add(New ElementResolverParameter("After", ObjectType.Id, False))
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FindNext"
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
            Return "excel.findnext"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "findnext"
        End Get
    End Property

    Public Class action_range_findnext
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
            ' Only zero or one argument is supported. With more, neither branch runs and the
            ' accessor's prior result is returned without setting resolved.
            If accessor.Has0Params() Then
                Dim obj = accessor.prev.result.Obj
                Dim ret = obj.FindNext()
                ' The found cell comes back typed as a range, so it can be the subject of a
                ' following FindNext.
                accessor.result = ExcelRangeType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has1Params() Then
                Dim obj = accessor.prev.result.Obj
                Dim after = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.FindNext(after)
                accessor.result = ExcelRangeType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
