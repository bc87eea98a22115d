' Exposes the Excel application's CheckAbort call to the script engine as a resolver that MEF
' discovers through the Export attribute. InitializeMetadata registers one nested action with an
' optional KeepAbort parameter. When the previous element in a chain evaluated to an Excel
' application, CanHandle accepts the action. Execute then forwards zero or one parsed argument to
' CheckAbort and hands the application back as the result, so later elements can keep working on
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CheckAbortResolver
    Inherits AbstractExcelResolver

#Region "Resolver Definition"

    ''' <summary>
    ''' Execute maps the parameter list declared here by position, so KeepAbort arrives as
    ''' accessor.param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_application_checkabort(0)
        o.Add(New ElementResolverParameter("KeepAbort", ObjectType.Id, False))
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CheckAbort"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is shared so the identifier can be read without an instance, and TypeId returns the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.checkabort"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CheckAbortResolver.Id
        End Get
    End Property

#End Region

#Region "Resolution"

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "checkabort"
        End Get
    End Property

    Public Class action_application_checkabort
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.Result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only zero or one argument is handled. With more, neither branch runs, Resolved is
            ' not set here, and the existing accessor.Result is returned unchanged.
            If accessor.Has0Params Then
                Dim subject = accessor.prev.Result.Obj
                subject.CheckAbort()
                ' Passing the previous result through, instead of an empty result, keeps the
                ' application as the subject for the next element.
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject = accessor.prev.Result.Obj
                Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                subject.CheckAbort(param0)
                accessor.Result = accessor.prev.Result 'generally nothing returned
                accessor.Resolved = True
            End If
            Return accessor.Result
        End Function
    End Class

#End Region

End Class
