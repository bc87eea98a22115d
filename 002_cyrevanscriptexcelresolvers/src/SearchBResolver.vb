' Makes the SearchB worksheet function callable from scripts on an Excel worksheet-function object
' and returns its value as a double. The class is exported as an IElementResolver so the engine
' can find it. InitializeMetadata registers one action with three parameter descriptions, and the
' getters supply the name and type ids used for matching. CanHandle accepts a step whose previous
' result is a worksheet-function object. Execute then parses two or three accessor arguments,
' passes them to SearchB and stores the wrapped double on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SearchBResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameters are described in call order: two strings followed by a third of object type. Each
    ''' of the three receives the same False flag, including the one the comment shows in brackets.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' worksheetfunction.SearchB(Arg1, Arg2, [Arg3])
        _actions.Add(New action_worksheetfunction_searchb(ResolverActionAttributes.none) _
                                         .Add(New ElementResolverParameter("Arg1", StringType.Id, False)) _
                                         .Add(New ElementResolverParameter("Arg2", StringType.Id, False)) _
                                         .Add(New ElementResolverParameter("Arg3", ObjectType.Id, False)))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SearchB"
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

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.searchb"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "searchb"
        End Get
    End Property

    Public Class action_worksheetfunction_searchb
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here repeat SubjectTypeIds and ResultTypeIds,
            ' and the two must stay in step if either changes.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the preceding result's type id is compared, so a step on any other subject type
            ' is rejected before Execute runs.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' With two arguments, SearchB is called without the third; with three, all are passed.
            ' Any other count, such as zero or one, matches neither branch, so the accessor keeps
            ' its existing result, that result is returned, and resolved is not set.
            If (accessor.Has2Params = True) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim val = obj.SearchB(param1, param2)
                ' DoubleType.Result wraps whatever SearchB returns, in line with the double result
                ' type this resolver declares.
                accessor.result = DoubleType.Result(val)
                accessor.resolved = True
            ElseIf (accessor.Has3Params = True) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim val = obj.SearchB(param1, param2, param3)
                accessor.result = DoubleType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
