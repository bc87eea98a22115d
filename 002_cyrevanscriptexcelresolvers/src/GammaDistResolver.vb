' Binds the worksheet GammaDist call into the script engine as an MEF-exported IElementResolver.
' Its one action takes three doubles and a boolean, and it runs only after an element whose result
' is a worksheet-function value. Execute parses the four accessor parameters and calls GammaDist
' on the previous result's object with them in declared order. It returns the produced number
' wrapped as a double, and the same value is also stored on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GammaDistResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_worksheetfunction_gammadist(ResolverActionAttributes.None)
        action1.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action1.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        action1.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        ' Arg4 is the only boolean parameter. It is parsed like the others and passed as the
        ' fourth argument of GammaDist.
        action1.Add(New ElementResolverParameter("Arg4", BooleanType.Id, False))
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GammaDist"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gammadist"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the key in one place, and callers can also read it
            ' without an instance.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "gammadist"
        End Get
    End Property

    Public Class action_worksheetfunction_gammadist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same ones the outer resolver
            ' reports through SubjectTypeIds and ResultTypeIds, so action and resolver describe
            ' the same signature.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only when the previous element's result carries the
            ' worksheet-function type id.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim workItself = accessor.prev.result.Obj
            ' All four parameters are parsed with no count check, so this path reads param1
            ' through param4 on every call.
            Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim workResult = workItself.GammaDist(param_1, param_2, param_3, param_4)

            ' The double is stored before resolved is set, and the accessor's result is what the
            ' method returns.
            accessor.result = DoubleType.Result(workResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
