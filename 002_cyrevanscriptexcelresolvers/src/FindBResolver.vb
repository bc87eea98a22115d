' Resolves the FindB member on an Excel worksheet-function value in a script chain and returns a
' Double result. InitializeMetadata registers one action that declares three parameters. The
' resolver's properties supply the name, the subject and result type ids, the type id and the
' image key. At run time CanHandle accepts the step when the preceding element's result is a
' worksheet function. Execute then forwards two or three parsed arguments to that object's FindB.
Imports cyrevan.script.common
Imports cyrevan.script

''' <summary>
''' Exported for composition as an IElementResolver, so a composition container can discover it
''' without explicit registration.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class FindBResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing, and the parameters below are declared in call order,
        ' with the third typed as Object.
        Dim a1 As New action_worksheetfunction_findb(Nothing)
        a1.Add(New ElementResolverParameter("Arg1", StringType.Id, False))
        a1.Add(New ElementResolverParameter("Arg2", StringType.Id, False))
        a1.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FindB"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.findb"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "findb"
        End Get
    End Property

    Public Class action_worksheetfunction_findb
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Reads the previous element's result, so accessor.prev and its result must be set
            ' before this runs; the type id alone decides the match.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only two or three arguments are handled. With any other count neither branch runs,
            ' resolved is left as it was and the accessor's existing result is returned. Each
            ' argument goes through ScriptUtils.ParseAccessorParam before the call.
            If accessor.Has2Params() Then
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.FindB(p1, p2)
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                Dim obj = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.FindB(p1, p2, p3)
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
