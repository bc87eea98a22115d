' Exposes the worksheet function Oct2Dec to scripts as a parameterized action on an
' ExcelWorksheetFunctionType subject. InitializeMetadata builds the action, attaches one
' parameter, "Arg1", typed ObjectType, and registers it. At run time CanHandle checks the subject
' type. Execute parses the first accessor parameter with ScriptUtils.ParseAccessorParam, calls
' Oct2Dec on the subject with it, and wraps the return value as StringType. The action has no set
' branch.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class Oct2DecResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

' ---------------------------------------------------------
' Action: worksheetfunction
' ---------------------------------------------------------
Dim oct2dec_worksheetfunction As action_worksheetfunction_oct2dec = new action_worksheetfunction_oct2dec(0)

Dim oct2dec_worksheetfunction_param0 As ElementResolverParameter
' The parameter must be added before the action goes into _actions, so the registered action
' already carries its argument list.
oct2dec_worksheetfunction_param0 = new ElementResolverParameter("Arg1", ObjectType.Id, False)
oct2dec_worksheetfunction.Add(oct2dec_worksheetfunction_param0)

' This is the only action here; the same ExcelWorksheetFunctionType subject type also appears in
' SubjectTypeIds.
_actions.Add(oct2dec_worksheetfunction)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Oct2Dec"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oct2dec"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oct2dec"
        End Get
    End Property

    Public Class action_worksheetfunction_oct2dec
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This accepts only a worksheet-function result; the function call itself happens in
            ' Execute.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Only accessor.param1 is read, which matches the single parameter declared in
            ' InitializeMetadata.
            Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret = subject.Oct2Dec(param_1)
            ' The value returned by Oct2Dec is wrapped as StringType, matching ResultTypeIds
            ' rather than a numeric type.
            accessor.result = StringType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
