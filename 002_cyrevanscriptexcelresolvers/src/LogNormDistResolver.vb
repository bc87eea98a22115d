' Exposes the worksheet function's LogNormDist member to scripts. A single action is registered
' with three Double-typed arguments, and CanHandle accepts it only when the previous element's
' result carries the worksheet-function type id. Execute takes the target from that previous
' result, parses the three arguments with ScriptUtils.ParseAccessorParam and makes a late-bound
' LogNormDist call. It writes the wrapped Double into accessor.result and sets resolved, so the
' outcome is available to whatever reads the accessor next.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class LogNormDistResolver
    Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.lognormdist"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The action's own constructor fixes the subject and result type ids, so only the argument
        ' list is assembled here, Arg1 through Arg3 in call order.
        Dim action As action_worksheetfunction_lognormdist = New action_worksheetfunction_lognormdist(Nothing)

        Dim param1 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg1", cyrevan.script.common.DoubleType.Id, False)
        action.Add(param1)

        Dim param2 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg2", cyrevan.script.common.DoubleType.Id, False)
        action.Add(param2)

        Dim param3 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg3", cyrevan.script.common.DoubleType.Id, False)
        action.Add(param3)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LogNormDist"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return cyrevan.script.excel.ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "lognormdist"
        End Get
    End Property

    Class action_worksheetfunction_lognormdist
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The base constructor receives the label, the attributes, and the subject and result
            ' type ids; these ids match the outer resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, cyrevan.script.excel.ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = cyrevan.script.excel.ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            ' Unlike the resolvers that check Has1Params and similar flags, this method parses and
            ' passes all three arguments on every call.
            Dim target As Object = accessor.prev.result.Obj

            Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Because target is typed Object, LogNormDist is looked up by name at run time, so the
            ' call depends on the object actually exposing a member with that name and arity.
            Dim result As Object = target.LogNormDist(p1, p2, p3)
            accessor.result = cyrevan.script.common.DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
