' Makes the worksheet function Odd callable from scripts. The single action accepts an accessor
' that follows a worksheet-function object, parses one parameter, calls Odd on that object and
' stores the outcome as a double result. InitializeMetadata declares that one double-typed
' parameter and registers the action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OddResolver
    Inherits AbstractExcelResolver

#Region "Resolver Actions"

    Public Class action_worksheetfunction_odd
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No parameter count is checked here. Only param1 is read, so any further parameters
            ' are ignored.
            Dim worksheetfunctionObj = accessor.prev.result.Obj
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' The Excel worksheet function Odd rounds away from zero to the nearest odd integer.
            ' For example, 2 gives 3, -2 gives -3 and 1 stays 1.
            Dim retVal = worksheetfunctionObj.Odd(arg1)
            ' return result
            accessor.result = DoubleType.Result(retVal)
            ' The wrapped double goes into accessor.result and is also returned, so the accessor
            ' and the caller hold the same result.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

#End Region

#Region "Metadata"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Odd"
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

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "odd"
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.odd"
        End Get
    End Property

#End Region

#Region "Initialize Metadata"

    Protected Overrides Sub InitializeMetadata()
        Dim odd = New action_worksheetfunction_odd(0)
        odd.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        _actions.Add(odd)

    End Sub

#End Region

End Class
