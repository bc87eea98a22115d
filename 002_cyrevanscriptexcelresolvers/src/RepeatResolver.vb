' Lets a script call the Excel application's Repeat method, which repeats the last user-interface
' action, and produces an empty result. InitializeMetadata registers one action, whose CanHandle
' accepts only a preceding Excel application result. Execute invokes the method through late
' binding on that result's object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class RepeatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_application_repeat(ResolverActionAttributes.ReadWrite))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Repeat"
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

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.repeat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "repeat"
        End Get
    End Property

#Region " actions "

    Public Class action_application_repeat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is keyed "application" and declared as turning an application subject
            ' into an empty-typed result, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            With accessor
                If .prev.result.TypeId = ExcelApplicationType.Id Then Return True
                Return False
            End With
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not test isSettingValue, so each resolution of this element performs
            ' the call once.
            With accessor
                Dim app As Object = .prev.result.Obj
                app.Repeat()
                ' The empty result replaces the application as this step's result.
                .result = EmptyType.Result()
                .resolved = True
            End With
            Return accessor.result
        End Function

    End Class

#End Region

End Class
