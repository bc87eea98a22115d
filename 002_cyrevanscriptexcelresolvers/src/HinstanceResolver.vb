' Exposes the Excel application's Hinstance value to scripts as a read-only integer.
' InitializeMetadata registers a single action for the application subject. CanHandle accepts the
' step when the previous element resolved to the application. Execute then reads Hinstance from
' that object and wraps it with IntegerType. There is no assignment branch, so the value can only
' be read through this resolver.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports microsoft.office.core

'*************************************************************
'* Class:   HinstanceResolver
'* Package: cyrevan.script.excel.resolvers
'* Comment: Resolver for Hinstance methods.
'*************************************************************

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class HinstanceResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the only action, tied to the application subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_hinstance As New action_application_hinstance(0)
        _actions.Add(action_application_hinstance)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Hinstance"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.hinstance"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hinstance"
        End Get
    End Property


    '**************************************************************
    '* Class:   HinstanceResolver.action_application_hinstance
    '* Package: Excel
    '* Comment: Resolver action for resolving Hinstance property of application.
    '**************************************************************

    Public Class action_application_hinstance

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares application input and integer output, matching SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the TypeId of the previous result decides the match; the other arguments are
            ' not used.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' isSettingValue is not checked, so every call on this action reads Hinstance and none
            ' writes it.
            Dim object_ = accessor.prev.result.Obj()
            Dim value = object_.Hinstance

            ' Wraps the value with IntegerType, so a later step sees an integer result.
            accessor.result = IntegerType.Result(value)

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
