' Resolves Caller on an Excel application, with an optional Index argument. InitializeMetadata
' builds the single action, attaches a parameter description named Index typed as a generic
' object, and then registers the action. Execute chooses the no-argument or one-argument form by
' checking how many parameters the accessor carries.
Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public class CallerResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a_application_caller As New action_application_caller(Nothing)
        ' The parameter is attached to the action before the action goes into _actions, so the
        ' registered action already carries its Index description.
        Dim a_application_caller_p1 = New ElementResolverParameter ("Index" , ObjectType.Id, false)
        a_application_caller.Add(a_application_caller_p1)
        _actions.Add(a_application_caller)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Caller"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id 
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.caller"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "caller"
        End Get
    End Property
    Public Class action_application_caller
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id , ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' If the accessor has neither zero nor one parameter, no branch runs. In that case
            ' accessor.result is returned as it was, and resolved is not set here.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                Dim ret = obj.Caller
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' param1 is converted by ParseAccessorParam before it is passed as the index, so
                ' the raw script text is not handed over directly.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = obj.Caller(p1)
                ' Both branches wrap the result as ObjectType, which matches ResultTypeIds and the
                ' action's declared result id.
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End class
