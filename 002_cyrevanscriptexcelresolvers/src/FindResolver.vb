' Adds a "Find" member to the script engine for two kinds of subject: a worksheet range and a
' worksheet-function object. InitializeMetadata describes each action's positional parameters and
' registers both nested actions in the inherited _actions list. Each action's CanHandle accepts
' only when the previous accessor's result carries its subject type id. Execute then parses each
' supplied argument with ScriptUtils.ParseAccessorParam and calls Find on the wrapped object with
' the same number of arguments. It stores the wrapped return value on the accessor and marks it
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute is the only registration the shown code performs. It lets composition
''' discover the class through the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class FindResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameters are added in the same positional order in which Execute forwards arguments to
    ''' Find. Reordering them would describe the wrong argument at each position. Every entry passes
    ''' False as its third argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' These nine entries match the nine-argument limit in action_range_find.Execute.
        ' SearchDirection is the only one given a specific type id; the rest use ObjectType.
        Dim rangeFind As New action_range_find(ResolverActionAttributes.NONE)
        With rangeFind
            .Add(New ElementResolverParameter("What", ObjectType.Id, False))
            .Add(New ElementResolverParameter("After", ObjectType.Id, False))
            .Add(New ElementResolverParameter("LookIn", ObjectType.Id, False))
            .Add(New ElementResolverParameter("LookAt", ObjectType.Id, False))
            .Add(New ElementResolverParameter("SearchOrder", ObjectType.Id, False))
            .Add(New ElementResolverParameter("SearchDirection", ExcelXlSearchDirectionType.Id, False))
            .Add(New ElementResolverParameter("MatchCase", ObjectType.Id, False))
            .Add(New ElementResolverParameter("MatchByte", ObjectType.Id, False))
            .Add(New ElementResolverParameter("SearchFormat", ObjectType.Id, False))
            ' The action is added to _actions, the list this class inherits, where it sits
            ' alongside the worksheet-function action added below.
            _actions.Add(rangeFind)
        End With
        ' Execute on this action accepts only two or three arguments. Arg1 and Arg2 must therefore
        ' be supplied, and Arg3 is the only parameter that can be left out.
        Dim worksheetFunctionFind As New action_worksheetfunction_find(ResolverActionAttributes.NONE)
        With worksheetFunctionFind
            .Add(New ElementResolverParameter("Arg1", StringType.Id, False))
            .Add(New ElementResolverParameter("Arg2", StringType.Id, False))
            .Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
            _actions.Add(worksheetFunctionFind)
        End With
    End Sub

    ''' <summary>
    ''' Both actions share this single name. They are told apart by the type of the subject they
    ''' receive, not by name.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Find"
        End Get
    End Property

    ''' <summary>
    ''' The comma-joined ids follow the same order as ResultTypeIds. A range subject pairs with a
    ''' range result, and a worksheet-function subject pairs with a double result, as the two action
    ''' constructors also declare.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id + "," + ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id + "," + DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Because this property is Shared, the id can be read without an instance. TypeId returns the
    ''' same value so the instance and shared views never differ.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.find"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "find"
        End Get
    End Property

    ''' <summary>
    ''' Handles Find on a range subject and always yields a range-typed result. The base constructor
    ''' receives the tag "range" with ExcelRangeType as both subject and result type.
    ''' </summary>
    Public Class action_range_find
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads accessor.prev.result directly, so this check depends on a preceding accessor
            ' that already holds a result.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The argument count alone chooses the branch, and each branch forwards that many parsed
        ''' values to Find positionally. For example, two arguments set Has2Params and produce
        ''' Find(p1, p2), which fill What and After. Named skipping is impossible, so giving
        ''' SearchDirection requires supplying the five arguments before it. With zero or more than
        ''' nine arguments no branch runs and resolved stays unset.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Find is called on the object held by Obj. When Excel's Range.Find finds no match
                ' it returns Nothing, and that value is passed to ExcelRangeType.Result as it is.
                Dim result = subject.Find(param1)
                ' Wrapping the return value gives it the range type id, so a following accessor's
                ' CanHandle can chain on it.
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = subject.Find(param1, param2)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = subject.Find(param1, param2, param3)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result = subject.Find(param1, param2, param3, param4)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim result = subject.Find(param1, param2, param3, param4, param5)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim result = subject.Find(param1, param2, param3, param4, param5, param6)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result = subject.Find(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim result = subject.Find(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim result = subject.Find(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = ExcelRangeType.Result(result)
                accessor.resolved = True
            End If
            ' Returns accessor.result whether or not a branch ran. When the argument count was
            ' unsupported, this is whatever value the accessor already held.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Find on a worksheet-function subject, which searches text rather than cells. The
    ''' result is typed as a double.
    ''' </summary>
    Public Class action_worksheetfunction_find
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This check mirrors the range action's CanHandle, but only accepts a subject whose
            ' result carries the worksheet-function type id.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Only two or three arguments are accepted, matching Excel's FIND(find_text, within_text,
        ''' [start_num]). For example, Find("b", "abc") returns the one-based position 2, wrapped as
        ''' a double. Any other count leaves the accessor unresolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = subject.Find(param1, param2)
                ' DoubleType.Result wraps the numeric position so the value carries the double
                ' type id declared in the constructor.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = subject.Find(param1, param2, param3)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            ' Returns the accessor's result, which is unchanged when neither the two-argument nor
            ' the three-argument branch applied.
            Return accessor.result
        End Function
    End Class

End Class
