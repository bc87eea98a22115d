Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets System.ComponentModel.Composition discover this class as an
''' IElementResolver implementation.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NetworkDaysResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF needs this parameterless constructor to create the part, because no other constructor is
    ''' marked for importing.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Three object parameters are registered, but Execute's two-argument branch uses only the
    ''' first two.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Arg1, Arg2 and Arg3 are registered in the same order in which Execute passes p_1, p_2
        ' and p_3 to NetworkDays.
        Dim worksheetfunction_networkdays = New action_worksheetfunction_networkdays(ResolverActionAttributes.None)
        Dim p_worksheetfunction_networkdays_Arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        worksheetfunction_networkdays.Add(p_worksheetfunction_networkdays_Arg1)
        Dim p_worksheetfunction_networkdays_Arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        worksheetfunction_networkdays.Add(p_worksheetfunction_networkdays_Arg2)
        Dim p_worksheetfunction_networkdays_Arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        worksheetfunction_networkdays.Add(p_worksheetfunction_networkdays_Arg3)
        ' Registering the action here is what makes it available through the inherited _actions
        ' list.
        _actions.Add(worksheetfunction_networkdays)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NetworkDays"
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
    ''' This Shared Id is also what TypeId returns, so the instance and type-level ids cannot drift
    ''' apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.networkdays"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "networkdays"
        End Get
    End Property

    Public Class action_worksheetfunction_networkdays
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the worksheet-function subject type and the double result type,
            ' the same ids the resolver reports in SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' CanHandle accepts any argument count as long as the previous result is a worksheet
            ' function. A call with zero or one argument gets past this test even though Execute
            ' has no branch for it.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Either two or three arguments are accepted. The third is passed only when supplied,
            ' so the two-argument form sends exactly two values.
            If accessor.Has2Params Then
                ' prevResult is typed Object, so NetworkDays is bound at run time against whatever
                ' object the previous step produced. Exceptions from that call are not caught
                ' here.
                Dim prevResult As Object = accessor.prev.result.Obj
                Dim p_1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p_2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim subject As Object = prevResult.NetworkDays(p_1, p_2)
                ' NetworkDays returns Object through late binding. That value goes unchanged to
                ' DoubleType.Result.
                accessor.result = DoubleType.Result(subject)
                ' resolved becomes True only once DoubleType.Result has produced the value, so a
                ' thrown error leaves it unchanged.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim prevResult As Object = accessor.prev.result.Obj
                Dim p_1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p_2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p_3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' In the three-argument form, the parsed third argument is passed in last position
                ' after the two positional values.
                Dim subject As Object = prevResult.NetworkDays(p_1, p_2, p_3)
                accessor.result = DoubleType.Result(subject)
                accessor.resolved = True
            End If
            ' With fewer than two or more than three arguments, neither branch runs. resolved is
            ' not set here, and the accessor's existing result is returned.
            Return accessor.result
        End Function
    End Class

End Class
