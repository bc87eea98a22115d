' Exposes the worksheet function's Log member to scripts, called here with one or two arguments.
' InitializeMetadata declares a Double first argument and an Object-typed second argument.
' CanHandle limits the action to a previous result that carries the worksheet-function type id.
' Execute chooses between the one- and two-argument calls using the accessor's count flags and
' parses each forwarded argument. It then invokes Log through late binding and wraps the return as
' a Double.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class LogResolver
    Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.log"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_log = New action_worksheetfunction_log(Nothing)

        Dim param1 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg1", cyrevan.script.common.DoubleType.Id, False)
        action.Add(param1)

        ' The second argument is declared with ObjectType while the first uses DoubleType, yet
        ' Execute runs both through the same ParseAccessorParam call.
        Dim param2 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False)
        action.Add(param2)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Log"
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
            Return "log"
        End Get
    End Property

    Class action_worksheetfunction_log
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result ids given here repeat those on the outer resolver, so
            ' CanHandle and the declared metadata agree on the worksheet-function subject and the
            ' Double result.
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

            ' The one-argument check comes first. A call with one argument reaches Log(p1), a call
            ' with two reaches Log(p1, p2), and param2 is read only on that second path.
            If accessor.Has1Params Then
                Dim target As Object = accessor.prev.result.Obj

                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result As Object = target.Log(p1)
                accessor.result = cyrevan.script.common.DoubleType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim target As Object = accessor.prev.result.Obj

                Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result As Object = target.Log(p1, p2)
                accessor.result = cyrevan.script.common.DoubleType.Result(result)
                accessor.resolved = True

            End If

            ' If neither Has1Params nor Has2Params is true, neither branch assigns anything, so
            ' resolved keeps its earlier value and the accessor's existing result is returned.
            Return accessor.result
        End Function
    End Class

End Class
