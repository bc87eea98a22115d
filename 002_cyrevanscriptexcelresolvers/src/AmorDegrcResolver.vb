' Lets a script call AmorDegrc on an Excel worksheet-function object and get the answer back as a
' double. The class is exported for MEF composition. InitializeMetadata registers a single nested
' action that declares seven positional arguments. At run time, CanHandle accepts the step when
' the previous result is a worksheet function. Execute then parses six or seven arguments, calls
' AmorDegrc on that previous object and stores the wrapped value on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.office.excel

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container finds it without any explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AmorDegrcResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing attributes, and its parameters are added in order Arg1
        ' to Arg7, matching param1 to param7 read in Execute.
        Dim action = New action_worksheetfunction_amordegrc(Nothing)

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
        ' Adding the action to _actions is what makes it selectable; without this line the
        ' resolver declares metadata but exposes no executable action.
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "AmorDegrc"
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
    ''' Being Shared, Id can be read without an instance, and TypeId returns this same value so both
    ''' always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.amordegrc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "amordegrc"
        End Get
    End Property

    Public Class action_worksheetfunction_amordegrc
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here equal SubjectTypeIds and ResultTypeIds
            ' on the outer resolver.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type is tested, so argument count is not checked
            ' here and is left to Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Six arguments are tested before seven; each branch parses its arguments in order and
            ' passes them positionally.
            If accessor.Has6Params Then
                Dim obj = accessor.prev.result.Obj
                Dim a1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim a2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim a3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim a4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim a5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim a6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim result = obj.AmorDegrc(a1, a2, a3, a4, a5, a6)
                ' DoubleType.Result wraps the raw return value before it is stored as the
                ' accessor's result.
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
                Dim result As Object = obj.AmorDegrc(a1, a2, a3, a4, a5, a6, a7)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            ' With neither six nor seven arguments, no call is made, resolved is left untouched
            ' and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class


End Class
