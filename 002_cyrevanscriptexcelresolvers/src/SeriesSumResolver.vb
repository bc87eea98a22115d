' Exposes the worksheet function SeriesSum to scripts as a four-argument call that yields a
' double. The class is exported through MEF as an IElementResolver. InitializeMetadata builds one
' action and attaches four ObjectType parameters to it before registering it. At run time,
' CanHandle admits the call only on a worksheet-function subject. Execute then parses each
' accessor parameter, invokes SeriesSum on the subject object and stores the wrapped double in the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SeriesSumResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action must receive all its parameters before it is added to _actions; those
        ' parameters are attached just below.
        Dim action1 As New action_worksheetfunction_seriessum(ResolverActionAttributes.None)

        ' The parameters are added in the order Arg1 to Arg4. Execute reads accessor.param1 to
        ' param4 in that same order and passes them positionally to SeriesSum, so reordering these
        ' lines changes which script argument lands in which position.
        Dim param1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action1.Add(param1)

        Dim param2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action1.Add(param2)

        Dim param3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action1.Add(param3)

        Dim param4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action1.Add(param4)

        _actions.Add(action1)
    End Sub

    Public Class action_worksheetfunction_seriessum : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared subject is the worksheet-function type and the declared result is
            ' DoubleType, matching SubjectTypeIds and ResultTypeIds below.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the call only when the previous element resolved to a worksheet-function object;
        ''' any other type returns False.
        ''' </summary>
        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subObj = accessor.prev.result.Obj
            ' Each accessor parameter passes through ScriptUtils.ParseAccessorParam before the
            ' call, so SeriesSum receives the parsed values rather than the accessor fields
            ' themselves.
            Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim Arg4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim funcVal = subObj.SeriesSum(Arg1, Arg2, Arg3, Arg4)
            ' The function's return value is wrapped as a DoubleType result and becomes the value
            ' of this chain step.
            Dim result = DoubleType.Result(funcVal)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SeriesSum"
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

    ''' <summary>
    ''' TypeId returns this shared Id, so static and instance lookups agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.seriessum"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "seriessum"
        End Get
    End Property
End Class
