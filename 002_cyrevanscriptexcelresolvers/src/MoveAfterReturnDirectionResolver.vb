' Lets scripts read and assign the Excel application's MoveAfterReturnDirection setting, typed as
' an Excel direction value. InitializeMetadata registers one action, which accepts only an Excel
' application as the previous element's result. Its Execute branches on isSettingValue. An
' assignment writes the script value onto the application and passes the application result
' onward. A read wraps the current setting with ExcelXlDirectionType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MoveAfterReturnDirectionResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MoveAfterReturnDirection"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlDirectionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the type id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.moveafterreturndirection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "moveafterreturndirection"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'application.MoveAfterReturnDirection
        Dim action_application_moveafterreturndirection As New action_application_moveafterreturndirection(0)
        _actions.Add(action_application_moveafterreturndirection)
    End Sub

    Public Class action_application_moveafterreturndirection
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlDirectionType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only when the preceding result's TypeId equals the Excel application id. Because
        ''' it reads accessor.prev.result, a preceding element with a result must be present.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                'application.MoveAfterReturnDirection = value
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim application = accessor.prev.result.Obj
                application.MoveAfterReturnDirection = value

                ' The assignment's result is the application itself rather than the new direction,
                ' so the element after an assignment still sees an Excel application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'application.MoveAfterReturnDirection
                Dim application = accessor.prev.result.Obj
                Dim ret = application.MoveAfterReturnDirection

                ' Read path: wrapping with ExcelXlDirectionType.Result gives the next element a
                ' direction-typed result, in line with the declared ResultTypeIds.
                accessor.result = ExcelXlDirectionType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
