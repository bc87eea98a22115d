' Lets scripts call AverageIf on a worksheet-function object and get a double back. The class is
' exported as an IElementResolver. InitializeMetadata registers a single nested action. At run
' time that action accepts the previous element in the access chain when its result is a
' worksheet-function object. It then parses the call's parameters and passes them to that object's
' AverageIf. Finally it stores the wrapped double on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AverageIfResolver
    Inherits AbstractExcelResolver

    Class action_worksheetfunction_averageif
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action only applies when the preceding element resolved to a worksheet-function
            ' object, the same type the resolver declares as its subject.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Two parameters call the two-argument AverageIf, and three pass the third as well.
            ' With any other count nothing is set, so the accessor stays unresolved and its
            ' existing result is returned.
            If accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim r = obj.AverageIf(arg1, arg2)
                ' Setting resolved marks this accessor as handled once the double result is
                ' stored.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim r = obj.AverageIf(arg1, arg2, arg3)
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Three parameters are declared, yet Execute also accepts a call that supplies only the
        ' first two.
        Dim action1 As New action_worksheetfunction_averageif(0)
        action1.Add(New ElementResolverParameter("Arg1", ExcelRangeType.Id, False))
        action1.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        _actions.Add(action1)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "AverageIf"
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
    ''' TypeId returns this same value, so the shared Id and the instance type identifier always
    ''' match.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.averageif"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "averageif"
        End Get
    End Property

End Class
