' Exposes the worksheet function BinomDist to scripts as a four-argument call on an Excel
' WorksheetFunction value. The MEF-exported resolver registers one action and declares three
' Double parameters followed by one Boolean. CanHandle accepts the action only when the previous
' result is a WorksheetFunction. Execute parses all four arguments, invokes BinomDist on the
' wrapped object and returns the value as a Double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BinomDistResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        'worksheetfunction
        Dim action_worksheetfunction_binomdist = New action_worksheetfunction_binomdist(0)
        ' The declared order matters: three Double parameters come first and the Boolean comes
        ' last, and Execute forwards param1 to param4 in that same order.
        Dim param1_action_worksheetfunction_binomdist = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_binomdist.Add(param1_action_worksheetfunction_binomdist)
        Dim param2_action_worksheetfunction_binomdist = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_binomdist.Add(param2_action_worksheetfunction_binomdist)
        Dim param3_action_worksheetfunction_binomdist = New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction_binomdist.Add(param3_action_worksheetfunction_binomdist)
        ' This fourth parameter is the only one declared as BooleanType. The others in this action
        ' are DoubleType.
        Dim param4_action_worksheetfunction_binomdist = New ElementResolverParameter("Arg4", BooleanType.Id, False)
        action_worksheetfunction_binomdist.Add(param4_action_worksheetfunction_binomdist)
        _actions.Add(action_worksheetfunction_binomdist)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BinomDist"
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
            Return "excel.binomdist"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "binomdist"
        End Get
    End Property



    Class action_worksheetfunction_binomdist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Unlike the Bin2Hex and Bin2Oct resolvers, there is no branch on the parameter count.
            ' All four params are read on every call.
            Dim owner = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

            ' The parsed values reach the owner unchanged in position, so a script call with
            ' arguments a, b, c, d becomes BinomDist(a, b, c, d).
            Dim result = owner.BinomDist(param1, param2, param3, param4)
            ' The returned value is wrapped as a Double result to match ResultTypeIds, and the
            ' element is marked resolved.
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
