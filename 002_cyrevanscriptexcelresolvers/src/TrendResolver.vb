' Maps the worksheet function Trend onto script elements whose previous result is a
' worksheet-function object. Unlike a fixed-arity resolver, Execute picks one of four call shapes
' from how many arguments the script supplied. Each shape forwards exactly that many parsed
' parameters to a late-bound Trend call. Every shape wraps its return value as a generic Object
' result, matching ResultTypeIds and the action's declared result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class TrendResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' All four parameters are Object-typed and registered in positional order. The metadata lists
    ''' the full set of four, while Execute also serves calls that supply fewer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_worksheetfunction_trend(ResolverActionAttributes.None)
        Dim p_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(p_Arg1)
        Dim p_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        a1.Add(p_Arg2)
        Dim p_Arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        a1.Add(p_Arg3)
        Dim p_Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        a1.Add(p_Arg4)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Trend"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as a generic Object rather than Double, and each branch of
            ' Execute wraps with ObjectType.Result to stay consistent with this.
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.trend"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "trend"
        End Get
    End Property
    Public Class action_worksheetfunction_trend
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Gates on the previous element's type id alone; the number of arguments is not checked
        ''' here and is handled in Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Checks Has1Params first, then Has2Params, Has3Params and Has4Params, and the first check
        ''' that returns True decides the call. Each branch passes as many parsed parameters as its
        ''' name counts; for example, the Has3Params branch calls Trend with param1, param2 and
        ''' param3 only.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has1Params()) Then
                Dim obj As Object = accessor.prev.result.Obj()
                Dim param_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' obj is Object, so Trend binds at run time using whatever argument count this
                ' branch passes.
                Dim r = obj.Trend(param_Arg1)
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf (accessor.Has2Params()) Then
                Dim obj As Object = accessor.prev.result.Obj()
                Dim param_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim r = obj.Trend(param_Arg1, param_Arg2)
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf (accessor.Has3Params()) Then
                Dim obj As Object = accessor.prev.result.Obj()
                Dim param_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim r = obj.Trend(param_Arg1, param_Arg2, param_Arg3)
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf (accessor.Has4Params()) Then
                Dim obj As Object = accessor.prev.result.Obj()
                Dim param_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param_Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The four-argument shape is the only one that matches the full parameter list
                ' declared in InitializeMetadata.
                Dim r = obj.Trend(param_Arg1, param_Arg2, param_Arg3, param_Arg4)
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            End If
            ' If no branch matched, no Trend call is made, resolved is left untouched, and
            ' whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class
End Class
