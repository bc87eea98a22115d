' Resolves a LibraryPath step on an application object, and returns the path as a StringType
' result. InitializeMetadata registers one parameterless nested action. Its CanHandle matches the
' previous result's TypeId against the application type, and its Execute reads LibraryPath through
' late binding. It converts the value with CStr before wrapping it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.enums

<Export(GetType(IElementResolver))> _
Public Class LibraryPathResolver

    Inherits AbstractExcelResolver

    '
    ' Constructor
    ' 

    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' InitializeMetadata
    ' 

    Protected Overrides Sub InitializeMetadata()

        ' action_application_librarypath
        Dim action_application_librarypath_0 As New action_application_librarypath(0)
        ' One action only, so application objects are the sole subject this resolver serves.
        _actions.Add(action_application_librarypath_0)

    End Sub

    ' 
    ' Name
    ' 

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LibraryPath"
        End Get
    End Property

    ' 
    ' SubjectTypeIds
    ' 

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    ' 
    ' ResultTypeIds
    ' 

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is StringType.Id, matching the CStr conversion in Execute.
            Return StringType.Id
        End Get
    End Property

    ' 
    ' Id
    ' 

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.librarypath"
        End Get
    End Property

    ' 
    ' TypeId
    ' 

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ' 
    ' ImageKeys
    ' 

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "librarypath"
        End Get
    End Property

    ' 
    ' action_application_librarypath
    ' 

    Public Class action_application_librarypath

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "application" label and the two ids repeat the outer resolver's subject and
            ' result types.
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any previous step whose result is typed ExcelApplicationType.Id qualifies; nothing
            ' else does.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' The path is read through late binding as Object, and its run-time type is only fixed
            ' by the conversion on the next line.
            Dim value As Object = obj.LibraryPath

            ' CStr converts the value before it is wrapped, so StringType.Result receives a
            ' String; a value that cannot be converted throws here.
            accessor.result = StringType.Result(CStr(value))
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
