' Exposes the TBillEq worksheet function to the script engine as a MEF-exported IElementResolver.
' InitializeMetadata registers one action whose signature lists three parameters. That action's
' CanHandle accepts a script step only when the step follows a value typed as an Excel
' worksheet-function object. Execute then parses the step's arguments, calls TBillEq on that
' object and wraps the returned number as a Double result. The step's output and resolved flag are
' written back onto the accessor.
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class TBillEqResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the metadata the engine consults: a single action with three ObjectType parameters,
    ''' added to the inherited _actions collection in the order Arg1, Arg2, Arg3.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolveraction_worksheetfunction_tbilleq As action_worksheetfunction_tbilleq
        resolveraction_worksheetfunction_tbilleq = New action_worksheetfunction_tbilleq(0)
        Dim resolverarg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        resolveraction_worksheetfunction_tbilleq.Add(resolverarg1)
        Dim resolverarg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        resolveraction_worksheetfunction_tbilleq.Add(resolverarg2)
        Dim resolverarg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        resolveraction_worksheetfunction_tbilleq.Add(resolverarg3)
        _actions.Add(resolveraction_worksheetfunction_tbilleq)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TBillEq"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id _
            + ""
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.tbilleq"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "tbilleq"
        End Get
    End Property

    Public Class action_worksheetfunction_tbilleq
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the preceding step produced a worksheet-function object,
            ' because Execute calls TBillEq on that object.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Object
            ' Handles calls with two or three arguments. With any other count neither branch runs,
            ' so accessor.resolved is not set here and whatever accessor.result already holds is
            ' returned.
            If accessor.Has2Params Then
                Dim ret = accessor.prev.result.Obj
                ' Each raw argument is passed through ParseAccessorParam before it reaches
                ' TBillEq.
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = ret.TBillEq(param1, param2)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim ret = accessor.prev.result.Obj
                Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = ret.TBillEq(param1, param2, param3)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
