' Returns a workbook's FullNameURLEncoded value to a script as a string. One action is registered,
' and it accepts only when the previous chain result carries the workbook type id. It reads the
' member and wraps it with StringType.Result. There is no assignment branch, so the member is only
' ever read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FullNameURLEncodedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New FullNameURLEncodedResolver.action_workbook_fullnameurlencoded(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FullNameURLEncoded"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fullnameurlencoded"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fullnameurlencoded"
        End Get
    End Property

    Public Class action_workbook_fullnameurlencoded
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The type ids passed here repeat SubjectTypeIds and ResultTypeIds, keeping the
            ' action's declared input and output in line with the resolver.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute does not look at isSettingValue, so every call performs this read whatever
            ' the accessor asks for.
            Dim app = accessor.prev.result.Obj.FullNameURLEncoded
            ' CStr converts the member's value before wrapping, so the result holds a String-typed
            ' value.
            accessor.result = StringType.Result(CStr(app))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
