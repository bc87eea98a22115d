' Exposes Complex on a worksheet function object as a call that takes either two or three
' arguments and yields a string. InitializeMetadata declares three object-typed parameters, Arg1
' to Arg3, on the single action. CanHandle accepts only a previous result with the worksheet
' function type id. Execute chooses the two- or three-argument overload of Complex from the number
' of parameters the accessor carries, then wraps the return value as a String.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ComplexResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' All three parameters are registered even though Arg3 is used only when the script supplies
    ''' three arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction = New action_worksheetfunction_complex(ResolverActionAttributes.None)
        Dim action_worksheetfunction_param1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction.Add(action_worksheetfunction_param1)
        Dim action_worksheetfunction_param2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction.Add(action_worksheetfunction_param2)
        Dim action_worksheetfunction_param3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction.Add(action_worksheetfunction_param3)
        _actions.Add(action_worksheetfunction)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Complex"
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
    Public Shared Overloads ReadOnly Property Id As String
        Get
            Return "excel.complex"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "complex"
        End Get
    End Property

    Public Class action_worksheetfunction_complex
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' All four locals are declared as Object, so arg1 through arg3 and val carry whatever
            ' ParseAccessorParam and Complex return without any conversion here.
            Dim arg1, arg2, arg3, val As Object
            ' Has2Params is tested before Has3Params. With two arguments, only param1 and param2
            ' are parsed and the two-argument Complex is called.
            If accessor.Has2Params Then
                Dim worksheetfunction = accessor.prev.result.Obj
                arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                val = worksheetfunction.Complex(arg1, arg2)
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim worksheetfunction = accessor.prev.result.Obj
                arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                val = worksheetfunction.Complex(arg1, arg2, arg3)
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If
            ' If neither Has2Params nor Has3Params holds, neither branch runs. In that case
            ' accessor.result and accessor.resolved are left as they were, and the existing result
            ' is returned.
            Return accessor.result
        End Function
    End Class

End Class
