' Exposes a script step that calls the late-bound Quartile member of a worksheet-function object
' with two parsed script arguments and wraps the return as a double result. InitializeMetadata
' registers the one action with its two parameter descriptions. CanHandle admits the action only
' when the previous result carries the worksheet-function type id.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class QuartileResolver
    Inherits AbstractExcelResolver

    Public Class action_worksheetfunction_quartile
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' There is no branch on the parameter count. param1 and param2 are always read, and once
        ''' Quartile returns the accessor is always marked resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            Dim Arg1, Arg2 As Object
            obj = accessor.prev.result.Obj
            Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' obj is declared as Object, so Quartile is resolved at run time against whatever
            ' object the previous step produced.
            Dim ret = obj.Quartile(Arg1, Arg2)
            accessor.result = DoubleType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim _action As New action_worksheetfunction_quartile(Nothing)
        ' Arg1 is declared as a plain object and Arg2 as a double, in the order Execute reads
        ' param1 and param2.
        _action.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        _action.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        _actions.Add(_action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Quartile"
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
            Return "excel.quartile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "quartile"
        End Get
    End Property

End Class
