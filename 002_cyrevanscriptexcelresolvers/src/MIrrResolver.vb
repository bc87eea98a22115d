' Exposes a worksheet function named MIrr as a script resolver that takes an object argument
' followed by two double arguments and produces a double. InitializeMetadata declares the action
' and its three parameters in the order Arg1, Arg2, Arg3, then adds the action to _actions. When
' the prior step's result is a worksheet-function value, the nested action's Execute parses
' accessor.param1 through param3. It passes them by position to MIrr on that value and stores the
' wrapped double on the accessor for the next step.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an
''' IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MIrrResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_mirr As New action_worksheetfunction_mirr(0)
        ' The declaration order matches Execute: Arg1 (ObjectType) pairs with param1, and Arg2 and
        ' Arg3 (DoubleType) pair with param2 and param3.
        Dim action_worksheetfunction_mirr_param1 As IElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_mirr.Add(action_worksheetfunction_mirr_param1)
        Dim action_worksheetfunction_mirr_param2 As IElementResolverParameter = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_mirr.Add(action_worksheetfunction_mirr_param2)
        Dim action_worksheetfunction_mirr_param3 As IElementResolverParameter = New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction_mirr.Add(action_worksheetfunction_mirr_param3)
        _actions.Add(action_worksheetfunction_mirr)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MIrr"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Matches the DoubleType given as the action's result type in its constructor and the
            ' DoubleType.Result wrapping in Execute.
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared Shadows hides any base Id, so TypeId reports "excel.mirr" for this resolver.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.mirr"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mirr"
        End Get
    End Property

    '起点为关键字 worksheetfunction 的Action
    Public Class action_worksheetfunction_mirr
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The keyword "worksheetfunction", the subject type ExcelWorksheetFunctionType and the
            ' result type DoubleType agree with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding result typed as ExcelWorksheetFunctionType and returns
            ' False otherwise.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj
            ' Each raw parameter goes through ParseAccessorParam separately, so a step with three
            ' arguments sends param1 to MIrr's first position, param2 to the second and param3 to
            ' the third.
            Dim arg_action_worksheetfunction_mirr_param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg_action_worksheetfunction_mirr_param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim arg_action_worksheetfunction_mirr_param3 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim a = subj.MIrr(arg_action_worksheetfunction_mirr_param1,
                    arg_action_worksheetfunction_mirr_param2,
                    arg_action_worksheetfunction_mirr_param3)
            ' The return value is wrapped as a DoubleType result, and the accessor is flagged
            ' resolved before that result is returned.
            accessor.result = DoubleType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
