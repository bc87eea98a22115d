' Lets a script call DDEExecute on an Excel application object, forwarding a channel and a command
' string. InitializeMetadata declares the action with two named parameters: Channel as an integer
' and String as a string. At run time CanHandle checks that the preceding element produced an
' Excel application. Execute then parses both accessor parameters, invokes the method and records
' an empty result, since the call yields no value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DDEExecuteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_application_ddeexecute As New action_application_ddeexecute(ResolverActionAttributes.None)
        ' Parameters are added in the order Execute reads them: Channel maps to param1 and String
        ' to param2.
        action_application_ddeexecute.Add(New ElementResolverParameter("Channel", IntegerType.Id, False))
        action_application_ddeexecute.Add(New ElementResolverParameter("String", StringType.Id, False))
        _actions.Add(action_application_ddeexecute)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DDEExecute"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ddeexecute"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ddeexecute"
        End Get
    End Property

    Public Class action_application_ddeexecute
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r = accessor.prev.result.Obj
            ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam before use.
            ' Both are always read, because this action has no shorter form.
            Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
            r.DDEExecute(p0, p1)
            ' EmptyType.Result still sets a result, matching the EmptyType.Id declared in
            ' ResultTypeIds, so the accessor is marked resolved even though Excel returns nothing.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
