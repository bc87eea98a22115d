' Exposes a "Substitute" step that scripts can run on an Excel worksheet function object, yielding
' a string. The resolver is exported through MEF as an IElementResolver so a composition container
' can find it. InitializeMetadata registers the single nested action with its four declared
' parameters. When a script element follows a worksheet function result, CanHandle accepts it and
' Execute forwards the parsed arguments to the object's Substitute member, wrapping the reply as a
' string result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubstituteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_substitute As New action_worksheetfunction_substitute(Nothing)
        ' Parameters are declared in the order Execute reads them, so Arg1 to Arg4 map to param1
        ' to param4; the fourth takes an object-typed value, unlike the three strings.
        action_worksheetfunction_substitute.Add(New ElementResolverParameter("Arg1", StringType.Id, False))
        action_worksheetfunction_substitute.Add(New ElementResolverParameter("Arg2", StringType.Id, False))
        action_worksheetfunction_substitute.Add(New ElementResolverParameter("Arg3", StringType.Id, False))
        action_worksheetfunction_substitute.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        _actions.Add(action_worksheetfunction_substitute)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Substitute"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.substitute"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "substitute"
        End Get
    End Property

    Public Class action_worksheetfunction_substitute
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the preceding element's result decides whether the action applies;
        ''' the parameters are not inspected here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The three-argument form is tested first, and the second branch adds the fourth
            ' argument. For any other count neither result nor resolved is set, so whatever
            ' accessor.result already held is returned.
            If accessor.Has3Params Then
                Dim target As Object = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' target is typed Object, so this call is late-bound and resolved at run time
                ' against the actual object.
                Dim result As Object = target.Substitute(arg1, arg2, arg3)
                ' CStr throws InvalidCastException if the reply cannot be converted to a string.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim target As Object = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result As Object = target.Substitute(arg1, arg2, arg3, arg4)
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
