' Reads or assigns the DisplayFunctionToolTips flag of an application object as a boolean script
' element. InitializeMetadata registers one action in the inherited _actions list. Its CanHandle
' admits only an application result from the previous element. Its Execute either reads the flag
' into a boolean result or writes a new value and passes the application result on.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DisplayFunctionToolTipsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        'add actions here
        Dim action = New action_application_displayfunctiontooltips(ResolverActionAttributes.None)
        ' Without this Add, the resolver would offer no action for the application subject.
        Me._actions.Add(action)
    End Sub

    Public Class action_application_displayfunctiontooltips
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids here agree with SubjectTypeIds and ResultTypeIds
            ' below.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayFunctionToolTips = v
                ' A set returns the application result unchanged, so the element yields the
                ' subject, not the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayFunctionToolTips
                ' A get wraps the current value as a boolean, and resolved is set in both
                ' branches.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayFunctionToolTips"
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
            ' A shared key that the instance TypeId also returns.
            Return "excel.displayfunctiontooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayfunctiontooltips"
        End Get
    End Property
End Class
