' Lets a script read or assign the IgnoreRemoteRequests setting of the Excel application object.
' The resolver is exported through MEF as an IElementResolver, declares the application type as
' its subject and a boolean as its result, and registers one nested action in InitializeMetadata.
' The action applies only when the previous step produced an application value. It then either
' assigns the accessor's boolean to the setting and keeps the application as the result, or reads
' the setting and returns it as a boolean.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IgnoreRemoteRequests member of the Excel.Application object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IgnoreRemoteRequestsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same text as the application property accessed in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IgnoreRemoteRequests"
        End Get
    End Property

    ''' <summary>
    ''' The subject is the application type, not spelling options; the nested action's CanHandle
    ''' tests this same id.
    ''' </summary>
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

    ''' <summary>
    ''' Shared id string; the instance TypeId returns it, so both forms always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ignoreremoterequests"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return IgnoreRemoteRequestsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ignoreremoterequests"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_application_ignoreremoterequests(0)
        ' A single action is added, with attribute value 0 and no parameters, so the member is
        ' used without arguments.
        _actions.Add(a1)
    End Sub

    Public Class action_application_ignoreremoterequests
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The category passed here is "application", together with the subject and result ids
            ' that the outer class also reports.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance rests only on the previous result's type id; resolver, scope and context
            ' do not affect it.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean passes through CStr and then UndoubleQuotes before the assignment.
                ' True, for example, becomes the text "True" first.
                Dim param1 As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                With accessor.prev.result.Obj
                    .IgnoreRemoteRequests = param1
                End With
                ' Keeping the application object as the result lets a following step keep working
                ' on the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    ' returns 'Object' type
                    Dim retVal = .IgnoreRemoteRequests
                    ' The read value is wrapped as a boolean result, and the accessor is marked
                    ' resolved on this path too.
                    accessor.result = BooleanType.Result(retVal)
                    accessor.resolved = True
                End With
            End If
            ' Hands back exactly what was stored in accessor.result.
            Return accessor.result
        End Function

    End Class

End Class
