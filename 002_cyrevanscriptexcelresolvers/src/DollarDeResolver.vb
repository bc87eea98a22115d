' Exposes Excel's WorksheetFunction.DollarDe, which turns a dollar price written as an integer
' part plus a fraction into a decimal number. One action with two untyped parameters is
' registered. CanHandle requires a worksheet-function subject. Execute calls DollarDe late-bound
' with the parsed arguments and wraps the outcome as a double.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DollarDeResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DollarDe"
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
            Return "excel.dollarde"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dollarde"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_worksheetfunction_dollarde
        Dim param As IElementResolverParameter

        action1 = New action_worksheetfunction_dollarde(ResolverActionAttributes.None)
        ' Both arguments are typed as plain objects, so the fractional price and the denominator
        ' are not checked by type before the call.
        param = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action1.Add(param)
        param = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action1.Add(param)
        Me._actions.Add(action1)
    End Sub

    Public Class action_worksheetfunction_dollarde
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The decision uses only the previous result's type id.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim oobj As Object
            ' Each raw parameter goes through ScriptUtils.ParseAccessorParam in the order the call
            ' expects: the fractional price first, then the denominator.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim result As Object

            oobj = accessor.prev.result.Obj
            ' Worked example: DollarDe(1.02, 16) reads .02 as 2/16, which gives 1 + 2/16 = 1.125.
            result = oobj.DollarDe(param1, param2)

            ' The late-bound result is handed to DoubleType.Result untyped, as in the DMax and
            ' DMin resolvers.
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
