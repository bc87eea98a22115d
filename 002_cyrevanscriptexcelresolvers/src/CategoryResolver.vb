' Lets scripts read and assign Category on a value typed ExcelNameType, returning it as a string.
' Export makes the class discoverable as an IElementResolver, and InitializeMetadata registers one
' nested action. The engine asks that action's CanHandle about the previous step, and Execute
' reads or writes the member by late binding on the wrapped object. Writing returns the name
' result rather than the text, which keeps the chain on the same subject.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CategoryResolver
Inherits AbstractExcelResolver


    ''' <summary>
    ''' One action only; its constructor pairs ExcelNameType as subject with StringType as result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_name_category As New action_name_category(ResolverActionAttributes.None)
        _actions.Add(action_name_category)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Category"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.category"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CategoryResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "category"
        End Get
    End Property

    Public Class action_name_category
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous result's TypeId equals ExcelNameType.Id.
            If (accessor.prev.result.TypeId = ExcelNameType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The setting path takes the value's StrVal, not AnyVal, and runs it through
                ' ScriptUtils.UndoubleQuotes before the late-bound assignment.
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                Dim subject As Object = accessor.prev.result.Obj
                subject.Category = newVal

                ' Returning the previous result rather than the assigned string leaves the name as
                ' the subject for whatever follows.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' On a read, the value comes back as Object and is wrapped by StringType.Result,
                ' so later steps see a StringType result.
                Dim retVal As Object = subject.Category
                accessor.result = StringType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
