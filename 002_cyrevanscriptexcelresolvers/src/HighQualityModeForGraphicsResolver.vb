' Makes the application-level HighQualityModeForGraphics setting readable and assignable from
' scripts. InitializeMetadata registers a single nested action. That action applies when the
' previous element in the chain resolved to the Excel application. Its Execute either writes a
' Boolean to the property or reads the property back and wraps it. The metadata properties list
' the application as the only subject type and Boolean as the only result type.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports microsoft.office.core

'*************************************************************
'* Class:   HighQualityModeForGraphicsResolver
'* Package: cyrevan.script.excel.resolvers
'* Comment: Resolver for HighQualityModeForGraphics methods.
'*************************************************************

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class HighQualityModeForGraphicsResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action, tied to the application subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_highqualitymodeforgraphics As New action_application_highqualitymodeforgraphics(0)
        _actions.Add(action_application_highqualitymodeforgraphics)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HighQualityModeForGraphics"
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

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.highqualitymodeforgraphics"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "highqualitymodeforgraphics"
        End Get
    End Property


    '**************************************************************
    '* Class:   HighQualityModeForGraphicsResolver.action_application_highqualitymodeforgraphics
    '* Package: Excel
    '* Comment: Resolver action for resolving HighQualityModeForGraphics property of application.
    '**************************************************************

    Public Class action_application_highqualitymodeforgraphics

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The element name "application" and the Boolean output match what the resolver
            ' reports in SubjectTypeIds and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Chosen only when the previous result's TypeId is the Excel application id.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Assignment path: the incoming value is read as BooleanVal and passed through
            ' ScriptUtils.UndoubleQuotes before it is written to the application.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim object_ = accessor.prev.result.Obj()
                object_.HighQualityModeForGraphics = value

                ' The result of an assignment is the application object, not the new flag, so a
                ' chain can go on from the application after setting it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim object_ = accessor.prev.result.Obj()
                ' Read path: fetches the current setting from the application object.
                Dim value = object_.HighQualityModeForGraphics

                ' Wraps the value as a Boolean result, as the constructor declares.
                accessor.result = BooleanType.Result(value)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class
