' Lets scripts read or assign the ShowMenuFloaties flag of an Excel application object under the
' resolver id "excel.showmenufloaties". InitializeMetadata registers a single action with no
' parameters. CanHandle admits that action only after a step whose result is an application.
' Execute either writes the flag or reads it back as a Boolean, depending on whether the accessor
' is an assignment.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowMenuFloatiesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_showmenufloaties_application As New action_application_showmenufloaties(0)
        _actions.Add(action_showmenufloaties_application)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowMenuFloaties"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showmenufloaties"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showmenufloaties"
        End Get
    End Property


    Public Class action_application_showmenufloaties
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives a label, the attributes, and the input and output type
            ' ids, which match SubjectTypeIds and ResultTypeIds on the outer class.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment, the value comes from accessor.value.BooleanVal and is passed through
            ' ScriptUtils.UndoubleQuotes before it is written to the application.
            If accessor.isSettingValue Then
                Dim b = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.ShowMenuFloaties = b
                ' An assignment evaluates to the previous step's own result, not to the Boolean,
                ' so any further step in the chain continues on the same application object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowMenuFloaties
                ' On a read, the flag is wrapped by BooleanType.Result so that later steps see the
                ' Boolean type id declared in ResultTypeIds.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
