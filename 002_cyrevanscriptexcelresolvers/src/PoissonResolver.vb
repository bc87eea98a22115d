' Exposes a worksheet function's Poisson call to the scripting layer, taking two doubles and a
' boolean and producing a double. InitializeMetadata registers one action and its three parameter
' slots. The nested action accepts only when the preceding element produced a worksheet-function
' object. It then parses the three accessor parameters, calls Poisson on that object, and stores
' the wrapped result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF composition discovers this class as an IElementResolver through this attribute, with no
''' explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PoissonResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_poisson(ResolverActionAttributes.None)
        ' Slot order matches param1 to param3 as read in Execute.
        action.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Arg3", BooleanType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Poisson"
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
            Return "excel.poisson"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "poisson"
        End Get
    End Property

    Public Class action_worksheetfunction_poisson
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked, so bad parameters surface in Execute
            ' instead.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Late-bound call needing Option Strict Off, so a missing member or wrong argument
            ' type fails at runtime.
            Dim res As Object = obj.Poisson(Arg1, Arg2, Arg3)
            accessor.result = DoubleType.Result(res)
            ' Later chain elements read this through prev.result, as this action reads its
            ' predecessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
