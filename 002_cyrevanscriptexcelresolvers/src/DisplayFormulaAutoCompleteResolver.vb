' Lets scripts read or assign the DisplayFormulaAutoComplete flag of an application object as a
' boolean element. InitializeMetadata adds the single action to the inherited _actions list. Its
' CanHandle accepts only a preceding application result, and Execute then either stores the
' incoming value on the wrapped object or returns the current setting.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under IElementResolver so that a composition container can collect it along
''' with the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class DisplayFormulaAutoCompleteResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        'add actions here
        Dim action = New action_application_displayformulaautocomplete(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Class action_application_displayformulaautocomplete
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here match SubjectTypeIds and ResultTypeIds
            ' further down.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a result typed as the application passes, and every other type id returns
            ' False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayFormulaAutoComplete = v
                ' After assigning, the application object is handed on as the result, so a set
                ' yields the subject rather than a boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayFormulaAutoComplete
                ' A read wraps the current value as a boolean result.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayFormulaAutoComplete"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayformulaautocomplete"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayformulaautocomplete"
        End Get
    End Property
End Class
