' Exposes AmorLinc on an Excel worksheet-function object to scripts, with a double result. The
' class is found through its MEF export. Its metadata holds one nested action with seven declared
' positional arguments. The action accepts a step when the prior result has the worksheet-function
' type id. It then forwards six or seven parsed arguments to AmorLinc on that prior object and
' records the wrapped value as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.office.excel

''' <summary>
''' Export under IElementResolver lets MEF composition discover and instantiate this resolver
''' automatically.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AmorLincResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing, and parameters Arg1 through Arg7 are declared in the
        ' same order Execute reads param1 to param7.
        Dim action = New action_worksheetfunction_amorlinc(Nothing)

        Dim p As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p)
        Dim p2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p2)
        Dim p3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(p3)
        Dim p4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(p4)
        Dim p5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(p5)
        Dim p6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(p6)
        Dim p7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action.Add(p7)
        ' Registering the action in _actions exposes it to the resolver; omitting this leaves the
        ' resolver with no action to run.
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "AmorLinc"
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
    ''' The shared Id serves callers holding no instance, and TypeId returns the same string to keep
    ''' the two consistent.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.amorlinc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "amorlinc"
        End Get
    End Property

    Public Class action_worksheetfunction_amorlinc
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result type ids given to the base match the outer class's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the prior result's type id, with no check of how many
            ' arguments were supplied.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Has6Params is checked first, then Has7Params; each branch parses arguments in order
            ' before the call.
            If accessor.Has6Params Then
                Dim obj = accessor.prev.result.Obj
                Dim a1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim result = obj.AmorLinc(a1, a2, a3, a4, a5, a6)
                ' The raw return of AmorLinc is wrapped by DoubleType.Result before being stored
                ' as the result.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim obj = accessor.prev.result.Obj
                Dim a1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim a7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result As Object = obj.AmorLinc(a1, a2, a3, a4, a5, a6, a7)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            ' With any other argument count nothing is called, resolved stays as it was and the
            ' existing accessor.result is returned.
            Return accessor.result
        End Function
    End Class


End Class
