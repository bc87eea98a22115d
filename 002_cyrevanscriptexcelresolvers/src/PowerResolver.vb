' Makes the worksheet-function Power callable from script on a WorksheetFunction element.
' InitializeMetadata registers one action with two Double parameters, Arg1 and Arg2. CanHandle
' accepts the accessor only when the preceding result is typed as a worksheet-function object.
' Execute parses both arguments, calls Power on the wrapped object and returns the value as a
' Double result. The class is exported through MEF so that a composition container can find it as
' an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' WorksheetFunction.Power Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PowerResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_power(0)
        ' Parameters are added in call order: Arg1 is the base that Execute reads from param1, and
        ' Arg2 is the exponent read from param2.
        Dim param1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(param2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Power"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.power"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id so that lookups by type and lookups by instance see the same
            ' key.
            Return PowerResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "power"
        End Get
    End Property

    ''' <summary>
    ''' WorksheetFunction.Power Action.
    ''' </summary>
    Class action_worksheetfunction_power
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching is on the type id only, so any element typed as a worksheet-function object
            ' qualifies, whatever arguments follow.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Each argument is parsed from the accessor's raw parameter. For arguments 2 and 3 the
            ' call becomes Power(2, 3), and the 8 it returns is wrapped by DoubleType.Result.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim value As Object = obj.Power(arg1, arg2)
            accessor.result = DoubleType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
