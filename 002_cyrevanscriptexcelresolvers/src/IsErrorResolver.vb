' Exposes the worksheet function IsError with one argument, through a resolver that MEF discovers
' by its IElementResolver export. Metadata declares one object-typed parameter. Execute applies
' only to a worksheet-function object taken from the previous result. It parses the first accessor
' argument, calls IsError with it and returns the value as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsErrorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_iserror(ResolverActionAttributes.NONE)
        ' ObjectType.Id leaves the argument's value type unconstrained at metadata level;
        ' ScriptUtils.ParseAccessorParam converts it in Execute.
        Dim param1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(param1)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsError"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.iserror"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iserror"
        End Get
    End Property

    Public Class action_worksheetfunction_iserror
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' There is no Has1Params check. accessor.param1 is parsed and passed on every call, so
            ' the call is always made with exactly one argument.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim value = o.IsError(param1)
            ' Wrapping with BooleanType.Result gives later steps in the chain a boolean type id.
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
