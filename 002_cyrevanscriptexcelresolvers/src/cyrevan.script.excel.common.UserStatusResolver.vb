' Reads the UserStatus value of a workbook and returns it untyped as an ObjectType script element.
' InitializeMetadata registers one nested action. Its CanHandle accepts only a workbook result
' from the previous step of the chain. Execute reads the property through late binding and wraps
' the value without converting it. There is no branch for accessor.isSettingValue, so every call
' is a read, and the result replaces the workbook in the chain.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserStatusResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action is registered without parameters, and Execute never takes a value from
        ' accessor.value.
        _actions.Add(New action_workbook_userstatus(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserStatus"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared type id string that TypeId also returns.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.userstatus"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserStatusResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "userstatus"
        End Get
    End Property

    Public Class action_workbook_userstatus
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match compares type id strings; a previous result of any type other than a
            ' workbook gives False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sj As Object = accessor.prev.result.Obj
            ' Late-bound read on an Object variable; the value is kept exactly as the workbook
            ' object returns it.
            Dim returnVal As Object = sj.UserStatus

            ' The value is wrapped as ObjectType with no conversion, matching the untyped
            ' ResultTypeIds.
            accessor.result = ObjectType.Result(returnVal)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
