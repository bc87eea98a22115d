' Exposes the worksheet GammaInv call to the script engine, exported through MEF as an
' IElementResolver. One action declares three double parameters. CanHandle admits it only after an
' element whose result is a worksheet-function value. Execute then parses the three accessor
' parameters in order and calls GammaInv on the previous result's object. The number it returns is
' wrapped as a double, placed on the accessor and returned, with the accessor marked resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GammaInvResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_worksheetfunction_gammainv(ResolverActionAttributes.None)
        ' The three double parameters are declared in the same order Execute forwards them: Arg1,
        ' Arg2, Arg3.
        action1.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action1.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        action1.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GammaInv"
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
            Return "excel.gammainv"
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
            Return "gammainv"
        End Get
    End Property

    Public Class action_worksheetfunction_gammainv
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only when the previous element's result has the
            ' worksheet-function type id, matching SubjectTypeIds.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim workItself = accessor.prev.result.Obj
            ' Each parameter goes through ScriptUtils.ParseAccessorParam before the call, and no
            ' argument count is checked on this path.
            Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim workResult = workItself.GammaInv(param_1, param_2, param_3)

            ' The result is wrapped with DoubleType, matching ResultTypeIds, then the accessor is
            ' marked resolved and its result returned.
            accessor.result = DoubleType.Result(workResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
