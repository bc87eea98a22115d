' Exposes the UserDict value of a spelling options object as a string script element that can be
' read and written. InitializeMetadata registers one nested action. Its CanHandle accepts only a
' spelling options result from the previous step. Execute reads or writes the value through late
' binding. A read converts the value with CStr and wraps it as a string. A write returns the
' spelling options object itself, so the chain can go on from it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserDictResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' No ElementResolverParameter is added; a written value is supplied through accessor.value
        ' rather than as an argument.
        _actions.Add(New action_spellingoptions_userdict(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserDict"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared type id string, also returned by TypeId, so the resolver can be named without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.userdict"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserDictResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "userdict"
        End Get
    End Property

    Public Class action_spellingoptions_userdict
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check compares type id strings; any subject other than spelling options gives
            ' False.
            If accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal is used directly, with no CStr step, because the argument is already
                ' text; it passes through ScriptUtils.UndoubleQuotes before assignment.
                Dim pval As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim sj As Object = accessor.prev.result.Obj
                ' Late-bound assignment on an Object variable, looked up on the runtime spelling
                ' options object.
                sj.UserDict = pval


                ' The spelling options object stays the result after a write, so further members
                ' can be applied to it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sj As Object = accessor.prev.result.Obj
                Dim returnVal As Object = sj.UserDict

                ' CStr turns the late-bound value into a String before it is wrapped, matching the
                ' StringType result declared by ResultTypeIds.
                accessor.result = StringType.Result(CStr(returnVal))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
