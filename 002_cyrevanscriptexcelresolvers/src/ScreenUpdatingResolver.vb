' Exposes the Excel application's ScreenUpdating flag to scripts as a Boolean element. A single
' action accepts only a previous result typed as the Excel application. A write passes the script
' Boolean to the late-bound ScreenUpdating member and keeps the application as the result. A read
' wraps the member's value with BooleanType.Result.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.automator
Imports cyrevan.automator.common
Imports cyrevan.automator.excel
Imports Microsoft.Office.Interop

''' <summary>
''' MEF export under IElementResolver makes the resolver available to any container importing that
''' contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ScreenUpdatingResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ScreenUpdating"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The only subject is the application object; no workbook or sheet type is listed.
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Results are typed as the common Boolean type.
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.screenupdating"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ScreenUpdatingResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "screenupdating"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' One action with Nothing attributes is enough, since there is a single subject type.
        Dim action_application_screenupdating_cls As New action_application_screenupdating(Nothing)
        Me._actions.Add(action_application_screenupdating_cls)
    End Sub

    Public Class action_application_screenupdating
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any previous result not typed ExcelApplicationType.Id returns False, leaving the
            ' step to other resolvers.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean becomes text first: a script value of False turns into "False"
                ' through CStr, then passes through UndoubleQuotes. The string is assigned as is,
                ' with conversion left to the late-bound set.
                Dim outValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj0 As Object = accessor.prev.result.Obj
                obj0.ScreenUpdating = outValue
                ' Keeps the application object as the result after the write, so chained access
                ' goes on from the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScreenUpdating
                ' The raw late-bound value goes to BooleanType.Result without a CStr step, unlike
                ' the string resolver.
                accessor.result = cyrevan.script.common.BooleanType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
