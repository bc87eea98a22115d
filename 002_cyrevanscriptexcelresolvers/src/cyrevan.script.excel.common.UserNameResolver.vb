' Exposes the UserName value of the application object as a string script element that can be read
' and written. InitializeMetadata registers one nested action. Its CanHandle accepts only an
' application result from the previous step. Execute reads or writes the value through late
' binding. A read converts the value with CStr and wraps it as a string. A write stores the text
' and leaves the application as the result, so the chain can continue on it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserNameResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' No ElementResolverParameter is declared; a value to write arrives in accessor.value.
        _actions.Add(New action_application_username(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared type id string, also returned by TypeId, usable without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.username"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserNameResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "username"
        End Get
    End Property

    Public Class action_application_username
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test compares type id strings only; anything other than the application type
            ' returns False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal is already text, so it goes straight through ScriptUtils.UndoubleQuotes
                ' with no CStr conversion.
                Dim pval As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim sj As Object = accessor.prev.result.Obj
                ' Late-bound set on an Object variable, resolved on the runtime application
                ' object.
                sj.UserName = pval


                ' The application, not the new name, becomes the result of a write, so later steps
                ' can keep using it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sj As Object = accessor.prev.result.Obj
                Dim returnVal As Object = sj.UserName

                ' CStr converts the late-bound value to a String before it is wrapped, matching
                ' the StringType result.
                accessor.result = StringType.Result(CStr(returnVal))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
