' Gets or sets the AlertBeforeOverwriting flag on the Excel application object in a script chain.
' A single action handles the application subject. CanHandle checks the previous result's TypeId,
' and Execute either stores an assigned boolean or reads the current value as a BooleanType
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AlertBeforeOverwritingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _reso As IElementResolverAction

        _reso = New action_application_alertbeforeoverwriting(Nothing)
        _actions.Add(_reso)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AlertBeforeOverwriting"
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
            Return "excel.alertbeforeoverwriting"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "alertbeforeoverwriting"
        End Get
    End Property

    ''' <summary>
    ''' Only one subject type exists, so SubjectTypeIds and CanHandle both name the application
    ''' type.
    ''' </summary>
    Public Class action_application_alertbeforeoverwriting
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the value goes through ScriptUtils.UndoubleQuotes and is stored on the
            ' application. The previous result is then passed on, so the chain stays on the
            ' application object rather than the boolean.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.AlertBeforeOverwriting = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.AlertBeforeOverwriting
                ' A read wraps the property value as BooleanType for the next step.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
