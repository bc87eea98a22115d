' Gives scripts access to the WorksheetFunction Asinh method, with one double argument and a
' double result. The exported resolver builds its single action in InitializeMetadata and attaches
' one parameter named Arg1. Its overridden properties publish the name Asinh, the
' WorksheetFunction subject, the double result and the id excel.asinh. When a script reaches this
' element, CanHandle checks that the prior step produced a WorksheetFunction. Execute then calls
' Asinh on it through late binding with the parsed argument and stores the wrapped result on the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AsinhResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_asinh(ResolverActionAttributes.None)
        ' The parameter's double type is metadata; Execute itself passes whatever
        ' ParseAccessorParam returns.
        Dim parameter1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(parameter1)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Asinh"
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
            Return "excel.asinh"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "asinh"
        End Get
    End Property


    Public Class action_worksheetfunction_asinh
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim worksheetFunction As Object = accessor.prev.result.Obj
            ' Only the first argument position is read, whatever number of arguments the script
            ' supplied.
            Dim number As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim asinh = worksheetFunction.Asinh(number)
            accessor.result = DoubleType.Result(asinh)
            ' The late-bound return value is wrapped without conversion, and the accessor is
            ' marked resolved so this step counts as handled.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
