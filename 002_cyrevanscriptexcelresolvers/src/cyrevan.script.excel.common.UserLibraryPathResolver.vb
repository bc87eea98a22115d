' Reads the UserLibraryPath value of the application object and returns it as a string script
' element. InitializeMetadata registers one nested action. Its CanHandle accepts only an
' application result from the previous step of the chain. Execute reads the property through late
' binding, converts it with CStr and wraps it as a StringType result. Unlike the neighbouring
' resolvers, Execute has no branch for accessor.isSettingValue, so every call performs a read.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserLibraryPathResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action is registered without parameters, and no value is ever taken from
        ' accessor.value.
        _actions.Add(New action_application_userlibrarypath(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserLibraryPath"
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
    ''' Shared type id string that TypeId also returns.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.userlibrarypath"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserLibraryPathResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "userlibrarypath"
        End Get
    End Property

    Public Class action_application_userlibrarypath
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the application type id matches; every other previous result type gives False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Every call reads the property and replaces accessor.result with the path, so the
        ''' application object is not passed on.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sj As Object = accessor.prev.result.Obj
            ' Late-bound read on an Object variable, resolved against the runtime application
            ' object.
            Dim returnVal As Object = sj.UserLibraryPath

            accessor.result = StringType.Result(CStr(returnVal))
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
