' Resolves FullName for three kinds of subject: add-in, smart tag recognizer and workbook.
' InitializeMetadata registers one action per kind, and SubjectTypeIds lists the same three type
' ids joined by commas. For a given chain step, each action's CanHandle compares the previous
' result's type id with its own kind, so the action whose kind matches accepts. The chosen Execute
' reads FullName from the subject and returns it as a string result. The three Execute bodies are
' identical and differ only in which subject they are registered for.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FullNameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The three actions here and the three ids in SubjectTypeIds correspond one to one, so a
        ' new subject kind needs an entry in both places.
        _actions.Add(New FullNameResolver.action_addin_fullname(0))
        _actions.Add(New FullNameResolver.action_smarttagrecognizer_fullname(0))
        _actions.Add(New FullNameResolver.action_workbook_fullname(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FullName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The ids are joined with "," and no spaces, so three ids give a string with exactly
            ' two commas between them.
            Return ExcelAddInType.Id + "," +
                   ExcelSmartTagRecognizerType.Id + "," +
                   ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fullname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fullname"
        End Get
    End Property

    Public Class action_addin_fullname
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("addin", attributes, ExcelAddInType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAddInType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is read from the subject as is. CStr converts it to String before it is
            ' wrapped, so StringType.Result receives a String.
            Dim app = accessor.prev.result.Obj.FullName
            accessor.result = StringType.Result(CStr(app))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_smarttagrecognizer_fullname
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagrecognizer", attributes, ExcelSmartTagRecognizerType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSmartTagRecognizerType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This is the same read as in the add-in action, applied to a smart tag recognizer
            ' subject.
            Dim app = accessor.prev.result.Obj.FullName
            accessor.result = StringType.Result(CStr(app))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_workbook_fullname
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This is the same read again, for a workbook subject. Changing how FullName is
            ' returned means editing all three actions.
            Dim app = accessor.prev.result.Obj.FullName
            accessor.result = StringType.Result(CStr(app))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
