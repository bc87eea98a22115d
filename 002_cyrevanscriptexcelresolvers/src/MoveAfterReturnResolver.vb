' Maps the Excel application's MoveAfterReturn setting to a Boolean script element that can be
' read or assigned. The single action registered in InitializeMetadata applies only when the
' previous element's result is an Excel application. Execute takes the assignment path when
' isSettingValue is set and the read path otherwise. Both paths mark the accessor resolved and
' return accessor.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MoveAfterReturnResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MoveAfterReturn"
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
            Return "excel.moveafterreturn"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "moveafterreturn"
        End Get
    End Property

    ''' <summary>
    ''' Registers one parameterless action; the 0 passed to its constructor is forwarded unchanged
    ''' as the action attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'application.MoveAfterReturn
        Dim action_application_moveafterreturn As New action_application_moveafterreturn(0)
        _actions.Add(action_application_moveafterreturn)
    End Sub

    Public Class action_application_moveafterreturn
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                'application.MoveAfterReturn = value
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim application = accessor.prev.result.Obj
                application.MoveAfterReturn = value

                ' Returning the previous result keeps the Excel application as the current value,
                ' so further members can be chained after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'application.MoveAfterReturn
                Dim application = accessor.prev.result.Obj
                Dim ret = application.MoveAfterReturn

                ' Only the read path produces a Boolean result, matching ResultTypeIds.
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
