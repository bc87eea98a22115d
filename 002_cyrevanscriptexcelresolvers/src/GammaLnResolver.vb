' Exposes the worksheet GammaLn call as a one-argument element, exported through MEF as an
' IElementResolver. InitializeMetadata declares a single double parameter. CanHandle admits the
' action only after an element holding a worksheet-function value. Execute parses that one
' parameter and calls GammaLn on the previous result's object, then wraps the number as a double
' on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GammaLnResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_worksheetfunction_gammaln(ResolverActionAttributes.None)
        ' Only one parameter is declared, and Execute reads only param1 to match it.
        action1.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GammaLn"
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
            Return "excel.gammaln"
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
            Return "gammaln"
        End Get
    End Property

    Public Class action_worksheetfunction_gammaln
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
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
            ' The raw accessor parameter is parsed by ScriptUtils before being handed to GammaLn.
            Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim workResult = workItself.GammaLn(param_1)

            ' The wrapped double becomes the accessor's result and is returned, and resolved is
            ' set between the two steps.
            accessor.result = DoubleType.Result(workResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
