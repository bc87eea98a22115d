' Makes the OddFYield worksheet function callable from scripts through a resolver. MEF exports the
' class as an IElementResolver. InitializeMetadata builds one action with nine parameter
' descriptors and stores it in the inherited _actions list, and the read-only properties supply
' its name, id, image key, subject type and result type. At run time the nested action accepts an
' element whose preceding result is a worksheet-function object. It parses eight or nine script
' arguments, invokes OddFYield on that object and stores the value on the accessor as a double
' result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export lets a composition container find this class as an IElementResolver, so it needs
''' no explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OddFYieldResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Declares the action's signature as Arg1 to Arg9, each with type id ObjectType.Id and the
    ''' same False flag. They are added in order, so each position lines up with param1 to param9 in
    ''' Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_oddfyield As action_worksheetfunction_oddfyield = New action_worksheetfunction_oddfyield(0)
        Dim Arg1 As ElementResolverParameter
        Arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg1)
        Dim Arg2 As ElementResolverParameter
        Arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg2)
        Dim Arg3 As ElementResolverParameter
        Arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg3)
        Dim Arg4 As ElementResolverParameter
        Arg4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg4)
        Dim Arg5 As ElementResolverParameter
        Arg5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg5)
        Dim Arg6 As ElementResolverParameter
        Arg6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg6)
        Dim Arg7 As ElementResolverParameter
        Arg7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg7)
        Dim Arg8 As ElementResolverParameter
        Arg8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg8)
        Dim Arg9 As ElementResolverParameter
        Arg9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action_worksheetfunction_oddfyield.Add(Arg9)
        ' Adding the action to the inherited _actions list is what exposes it; without this step
        ' the descriptors built above are discarded.
        _actions.Add(action_worksheetfunction_oddfyield)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "OddFYield"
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
    ''' The id is Shared so it can be read without an instance, and TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oddfyield"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oddfyield"
        End Get
    End Property

    ''' <summary>
    ''' Checks the type of the preceding element, then performs the call and writes the outcome back
    ''' onto the accessor.
    ''' </summary>
    Public Class action_worksheetfunction_oddfyield
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Selects this action only when the previous element in the chain produced a value typed
        ''' as a worksheet-function object. That value's Obj then becomes the call target in
        ''' Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The count is checked for eight first, then nine. A nine-argument call reaches the
            ' second branch and passes param1 to param9 in order. Any other count matches neither
            ' branch, so resolved stays unset here and accessor.result is returned as it was.
            If accessor.Has8Params Then
                Dim obj = accessor.prev.result.Obj
                ' Every raw accessor parameter goes through ScriptUtils.ParseAccessorParam before
                ' it is handed to the worksheet function.
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)

                Dim result = obj.OddFYield(Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7, Arg8)

                ' Wrapping the value with DoubleType.Result keeps the result consistent with
                ' ResultTypeIds. Setting resolved marks the element as handled.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Arg6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Arg7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Arg8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Arg9 = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' This is the same call as the eight-argument form, with param9 appended as the
                ' last argument.
                Dim result = obj.OddFYield(Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7, Arg8, Arg9)

                accessor.result = DoubleType.Result(result)
                accessor.resolved = True

            End If
            ' Returns whatever the accessor holds, which is the new double result when a branch
            ' ran.
            Return accessor.result
        End Function
    End Class

End Class
