' Exposes the WorksheetFunction Asin method to scripts as an element that takes one number and
' yields a double. One action is registered at metadata time, with a single parameter named Arg1
' typed as double. During evaluation, CanHandle allows the action only when the previous result is
' a WorksheetFunction. Execute passes the parsed argument to Asin on that object by late binding,
' wraps the return value as a double result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AsinResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_asin(ResolverActionAttributes.None)
        Dim parameter1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(parameter1)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Asin"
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
            Return "excel.asin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "asin"
        End Get
    End Property


    Public Class action_worksheetfunction_asin
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The worksheetfunction action name and the WorksheetFunction subject id tie this
            ' action to the same type that CanHandle checks.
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
            ' Only param1 is read; Execute does not check how many arguments were supplied.
            Dim number As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim asin = worksheetFunction.Asin(number)
            ' The return value goes to DoubleType.Result as Asin returned it, with no explicit
            ' conversion like the CStr used by the Asc resolver.
            accessor.result = DoubleType.Result(asin)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
