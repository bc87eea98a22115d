' Exposes the Start value of a TextRange2 object to scripts as an integer result. The class is
' exported through MEF as an IElementResolver, and InitializeMetadata registers one action. That
' action's CanHandle accepts only a preceding TextRange2 result. Its Execute reads Start from that
' result's object and wraps it with IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class StartResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_textrange2_start = New action_textrange2_start(Nothing)
        _actions.Add(action_textrange2_start)

    End Sub

    Public Class action_textrange2_start
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the "textrange2" key, with TextRange2 as the subject type id and
            ' Integer as the result type id.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result with the TextRange2 type id is accepted; any other type
            ' returns False.
            Select Case accessor.prev.result.TypeId
                Case OfficeTextRange2Type.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no branch on accessor.isSettingValue here. Every call takes the read path
            ' on the previous result's object.
            Dim obj = accessor.prev.result.Obj
            Dim result As Object = obj.Start
                ' The value read is wrapped as an Integer result and the element is marked
                ' resolved.
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Start"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject type id is TextRange2, the same type that CanHandle tests.
            Return OfficeTextRange2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.start"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "start"
        End Get
    End Property
End Class
