' Exposes a MEF-exported resolver named "Replace" that serves two subjects, an Excel range and a
' worksheet-function object. InitializeMetadata builds one nested action per subject, declares its
' parameters and registers both in _actions. At run time each action's CanHandle checks the type
' id of the previous element's result, and Execute calls Replace on that result's underlying
' object. The range action forwards two to eight parsed arguments and wraps the outcome as a
' boolean, while the worksheet-function action forwards four and wraps a string; both store the
' result on the accessor and mark it resolved.
Imports System.ComponentModel.Composition

Imports UIAXL = Microsoft.Office.Interop.Excel

Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils

''' <summary>
''' The Export attribute lets a MEF container discover this class under the IElementResolver
''' contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ReplaceResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' -------- Excel Range Replace Action ------------
        Dim action_range_replace As New action_range_replace(ResolverActionAttributes.None)
        ' All eight range parameters use ObjectType.Id so values of any kind pass through, and
        ' they are added in the positional order of Excel's Range.Replace arguments, so the Nth
        ' declared parameter feeds the Nth argument in Execute.
        Dim param1 As New ElementResolverParameter("What", ObjectType.Id, False)
        action_range_replace.Add(param1)

        Dim param2 As New ElementResolverParameter("Replacement", ObjectType.Id, False)
        action_range_replace.Add(param2)

        Dim param3 As New ElementResolverParameter("LookAt", ObjectType.Id, False)
        action_range_replace.Add(param3)

        Dim param4 As New ElementResolverParameter("SearchOrder", ObjectType.Id, False)
        action_range_replace.Add(param4)

        Dim param5 As New ElementResolverParameter("MatchCase", ObjectType.Id, False)
        action_range_replace.Add(param5)

        Dim param6 As New ElementResolverParameter("MatchByte", ObjectType.Id, False)
        action_range_replace.Add(param6)

        Dim param7 As New ElementResolverParameter("SearchFormat", ObjectType.Id, False)
        action_range_replace.Add(param7)

        Dim param8 As New ElementResolverParameter("ReplaceFormat", ObjectType.Id, False)
        action_range_replace.Add(param8)

        _actions.Add(action_range_replace)


        ' -------- Worksheet Replace Action ------------
        Dim action_worksheetfunction_replace As New action_worksheetfunction_replace(ResolverActionAttributes.None)
        ' These parameters follow the argument order of Excel's REPLACE worksheet function: old
        ' text (string), start position (double), character count (double) and new text (string).
        Dim param11 As New ElementResolverParameter("Arg1", StringType.Id, False)
        action_worksheetfunction_replace.Add(param11)

        Dim param12 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_replace.Add(param12)

        Dim param13 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction_replace.Add(param13)

        Dim param14 As New ElementResolverParameter("Arg4", StringType.Id, False)
        action_worksheetfunction_replace.Add(param14)

        _actions.Add(action_worksheetfunction_replace)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Replace"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both id lists are comma-joined; range pairs with boolean and worksheet function with
            ' string, the same pairing each nested action passes to its base constructor.
            Return ExcelRangeType.Id & "," & ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id & "," & StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code refer to this resolver without an instance; TypeId returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.replace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "replace"
        End Get
    End Property

    Public Class action_range_replace
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, its attributes, the subject type id
            ' it accepts and the result type id it produces.
            MyBase.New("range", attributes, ExcelRangeType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked, not the number of parameters, so a
            ' call with fewer than two parameters is accepted here and then matches no branch in
            ' Execute.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Each branch parses exactly as many parameters as its check names and passes them
            ' positionally, so omitted trailing options keep Excel's own defaults.
            If accessor.Has2Params Then


                Dim rngObj = accessor.prev.result.Obj
                Dim param1 = ParseAccessorParam(accessor.param1)
                Dim param2 = ParseAccessorParam(accessor.param2)
                ' The value returned by Range.Replace is wrapped by BooleanType.Result, giving the
                ' element a boolean-typed result.
                Dim obj = rngObj.Replace(param1, param2)
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True


            ElseIf accessor.Has3Params Then


                Dim rngObj = accessor.prev.result.Obj
                Dim param1 = ParseAccessorParam(accessor.param1)
                Dim param2 = ParseAccessorParam(accessor.param2)
                Dim param3 = ParseAccessorParam(accessor.param3)
                ' With three parameters the third value lands in LookAt; SearchOrder and later
                ' options are left out.
                Dim obj = rngObj.Replace(param1, param2, param3)
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True


            ElseIf accessor.Has4Params Then


                Dim rngObj = accessor.prev.result.Obj
                Dim param1 = ParseAccessorParam(accessor.param1)
                Dim param2 = ParseAccessorParam(accessor.param2)
                Dim param3 = ParseAccessorParam(accessor.param3)
                Dim param4 = ParseAccessorParam(accessor.param4)
                ' Four parameters add SearchOrder, so a call such as ("a", "b", lookAt, order)
                ' leaves MatchCase, MatchByte and the format options at Excel's defaults.
                Dim obj = rngObj.Replace(param1, param2, param3, param4)
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True


            ElseIf accessor.Has5Params Then


                Dim rngObj = accessor.prev.result.Obj
                Dim param1 = ParseAccessorParam(accessor.param1)
                Dim param2 = ParseAccessorParam(accessor.param2)
                Dim param3 = ParseAccessorParam(accessor.param3)
                Dim param4 = ParseAccessorParam(accessor.param4)
                Dim param5 = ParseAccessorParam(accessor.param5)
                Dim obj = rngObj.Replace(param1, param2, param3, param4, param5)
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True


            ElseIf accessor.Has6Params Then


                Dim rngObj = accessor.prev.result.Obj
                Dim param1 = ParseAccessorParam(accessor.param1)
                Dim param2 = ParseAccessorParam(accessor.param2)
                Dim param3 = ParseAccessorParam(accessor.param3)
                Dim param4 = ParseAccessorParam(accessor.param4)
                Dim param5 = ParseAccessorParam(accessor.param5)
                Dim param6 = ParseAccessorParam(accessor.param6)
                Dim obj = rngObj.Replace(param1, param2, param3, param4, param5, param6)
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True


            ElseIf accessor.Has7Params Then


                Dim rngObj = accessor.prev.result.Obj
                Dim param1 = ParseAccessorParam(accessor.param1)
                Dim param2 = ParseAccessorParam(accessor.param2)
                Dim param3 = ParseAccessorParam(accessor.param3)
                Dim param4 = ParseAccessorParam(accessor.param4)
                Dim param5 = ParseAccessorParam(accessor.param5)
                Dim param6 = ParseAccessorParam(accessor.param6)
                Dim param7 = ParseAccessorParam(accessor.param7)
                Dim obj = rngObj.Replace(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True


            ElseIf accessor.Has8Params Then


                Dim rngObj = accessor.prev.result.Obj
                Dim param1 = ParseAccessorParam(accessor.param1)
                Dim param2 = ParseAccessorParam(accessor.param2)
                Dim param3 = ParseAccessorParam(accessor.param3)
                Dim param4 = ParseAccessorParam(accessor.param4)
                Dim param5 = ParseAccessorParam(accessor.param5)
                Dim param6 = ParseAccessorParam(accessor.param6)
                Dim param7 = ParseAccessorParam(accessor.param7)
                Dim param8 = ParseAccessorParam(accessor.param8)
                ' Eight parameters cover every declared option, including SearchFormat and
                ' ReplaceFormat.
                Dim obj = rngObj.Replace(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True


            End If

            ' If no parameter-count branch matched, this returns whatever accessor.result already
            ' held, and resolved is not set.
            Return accessor.result

        End Function

    End Class

    Public Class action_worksheetfunction_replace
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Dispatch again rests only on the previous result's type id.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This action does not check the parameter count; it always reads four parameters.
            Dim wksObj = accessor.prev.result.Obj
            Dim param1 = ParseAccessorParam(accessor.param1)
            Dim param2 = ParseAccessorParam(accessor.param2)
            Dim param3 = ParseAccessorParam(accessor.param3)
            Dim param4 = ParseAccessorParam(accessor.param4)

            ' REPLACE swaps a span of characters. For example, Arg1 "abcdef", Arg2 3, Arg3 2 and
            ' Arg4 "XY" replace "cd" and return "abXYef".
            Dim obj = wksObj.Replace(param1, param2, param3, param4)
            ' Wrapping with StringType.Result matches the string result type declared in the
            ' constructor.
            accessor.result = StringType.Result(obj)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
