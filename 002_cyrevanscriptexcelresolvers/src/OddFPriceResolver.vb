' Calls the OddFPrice function through an Excel WorksheetFunction object and returns its value as
' a double result. The exported resolver registers one action whose metadata lists nine
' parameters, Arg1 to Arg9, each of object type. CanHandle accepts a step only when the previous
' result is a WorksheetFunction. Execute then checks whether the accessor carries eight or nine
' parameters, parses each one with ParseAccessorParam and forwards them in order to a late-bound
' OddFPrice call. The raw return value is wrapped by DoubleType.Result and becomes the accessor's
' result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.java

Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class OddFPriceResolver
    Inherits AbstractExcelResolver

    Class action_worksheetfunction_oddfprice
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The check looks only at the previous result's type id; the parameter count is tested
            ' later, in Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                       ByVal context As ElementContext, _
                                       ByVal accessor As ElementAccessor) As Object
            ' The eight-parameter case is tested first; with eight parameters, param1 through
            ' param8 are parsed and param9 is never read.
            If accessor.Has8Params Then
                'first param of type Object
                Dim subjectObj As Object = accessor.prev.result.Obj
                ' Each raw parameter goes through ParseAccessorParam in order, and position
                ' matters because the late-bound call passes the values positionally.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Arg6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Arg7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Arg8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' This is a late-bound call on the WorksheetFunction object with exactly eight
                ' arguments.
                Dim resultObj As Object = subjectObj.OddFPrice(Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7, Arg8)

                accessor.result = DoubleType.Result(resultObj)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                'first param of type Object
                Dim subjectObj As Object = accessor.prev.result.Obj
                ' This branch matches the eight-parameter one, except that param9 is also parsed
                ' and passed as a ninth argument.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Arg5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Arg6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Arg7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim Arg8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim Arg9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' This is the same late-bound call with all nine parsed values.
                Dim resultObj As Object = subjectObj.OddFPrice(Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7, Arg8, Arg9)

                accessor.result = DoubleType.Result(resultObj)
                accessor.resolved = True
            End If
            
            ' When the accessor has neither eight nor nine parameters, no branch runs, resolved is
            ' not set here, and accessor.result is returned as it already stood.
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_worksheetfunction_oddfprice(Nothing)
        ' Every parameter gets ObjectType.Id and False as its third argument, and the order Arg1
        ' to Arg9 matches the order in which Execute reads param1 to param9.
        Dim paramArg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a.Add(paramArg1)
        Dim paramArg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        a.Add(paramArg2)
        Dim paramArg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        a.Add(paramArg3)
        Dim paramArg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        a.Add(paramArg4)
        Dim paramArg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        a.Add(paramArg5)
        Dim paramArg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        a.Add(paramArg6)
        Dim paramArg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        a.Add(paramArg7)
        Dim paramArg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        a.Add(paramArg8)
        ' Arg9 is declared like the others, while Execute also accepts calls that stop at Arg8.
        Dim paramArg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        a.Add(paramArg9)
        ' The action is added only after all nine parameters are attached to it.
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "OddFPrice"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oddfprice"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return OddFPriceResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "oddfprice"
        End Get
    End Property

End Class
