' Makes the OddLPrice worksheet function callable from scripts through a MEF-exported
' IElementResolver. InitializeMetadata registers one action with eight parameter descriptors in
' the inherited _actions list, and the properties report the resolver's name, id, image key,
' subject type and result type. The nested action applies only after an element that produced a
' worksheet-function object. It parses seven or eight arguments, calls OddLPrice on that object
' and stores the value as a double result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The export is what lets MEF composition discover this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OddLPriceResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Eight descriptors, Arg1 to Arg8, all typed ObjectType.Id with the same False flag. Their
    ''' order matches param1 to param8 in Execute, and the action is built with attributes 0.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_oddlprice As action_worksheetfunction_oddlprice = New action_worksheetfunction_oddlprice(0)
        Dim Arg1 As ElementResolverParameter
        Arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg1)
        Dim Arg2 As ElementResolverParameter
        Arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg2)
        Dim Arg3 As ElementResolverParameter
        Arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg3)
        Dim Arg4 As ElementResolverParameter
        Arg4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg4)
        Dim Arg5 As ElementResolverParameter
        Arg5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg5)
        Dim Arg6 As ElementResolverParameter
        Arg6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg6)
        Dim Arg7 As ElementResolverParameter
        Arg7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg7)
        Dim Arg8 As ElementResolverParameter
        Arg8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action_worksheetfunction_oddlprice.Add(Arg8)
        ' The action becomes available only once it sits in _actions.
        _actions.Add(action_worksheetfunction_oddlprice)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "OddLPrice"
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

    ''' <summary>
    ''' This shared id is the value TypeId reports for instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oddlprice"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oddlprice"
        End Get
    End Property

    ''' <summary>
    ''' Pairs a type check on the preceding element with the actual function call.
    ''' </summary>
    Public Class action_worksheetfunction_oddlprice
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the preceding result's TypeId is the worksheet-function type,
        ''' which guarantees Execute a matching call target.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Seven arguments are checked first, then eight. For example, an eight-argument call
            ' skips the first branch and passes param1 to param8. Counts outside seven and eight
            ' leave resolved unset and return the existing accessor.result.
            If accessor.Has7Params Then
                ' The target is the object carried by the previous element's result, the one
                ' CanHandle inspected.
                Dim obj = accessor.prev.result.Obj
                ' Arguments are parsed one by one with ScriptUtils.ParseAccessorParam, keeping
                ' their script order.
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                Dim result = obj.OddLPrice(Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7)

                ' DoubleType.Result wraps the value to match ResultTypeIds, and resolved = True
                ' tells the caller the element is done.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' This branch differs from the seven-argument one only by the extra param8
                ' argument.
                Dim result = obj.OddLPrice(Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7, Arg8)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True

            End If
            ' The result is read back from the accessor, so a caller gets the same value the
            ' accessor now holds.
            Return accessor.result
        End Function
    End Class

End Class
