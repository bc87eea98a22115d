' Adds a one-argument script method, "ClearDefaultContext", to Office IAssistance values, exported
' through MEF as an IElementResolver. InitializeMetadata registers one action with a single string
' parameter named HelpId. When the preceding result has the IAssistance type id, Execute parses
' the argument and calls ClearDefaultContext on the wrapped object. It then returns an empty
' result, so the call is used for its effect.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ClearDefaultContextResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_iassistance_cleardefaultcontext(ResolverActionAttributes.None)
        ' The single parameter is named HelpId and typed StringType. Execute reads it from
        ' accessor.param1.
        Dim param1 As New ElementResolverParameter("HelpId", StringType.Id, False)
        action1.Add(param1)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ClearDefaultContext"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeIAssistanceType.Id

        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType is declared because nothing is produced. The action's base constructor
            ' receives the same id.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.cleardefaultcontext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "cleardefaultcontext"
        End Get
    End Property

    Public Class action_iassistance_cleardefaultcontext
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iassistance", _
                        attributes, _
                        OfficeIAssistanceType.Id, _
                        EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result with the IAssistance TypeId is accepted.
            If accessor.prev.result.TypeId = OfficeIAssistanceType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                ' The argument is parsed by ScriptUtils.ParseAccessorParam and handed to
                ' ClearDefaultContext without further checking in this method.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                .ClearDefaultContext(p1)
                ' EmptyType.Result is returned whether or not assignment syntax was used, since
                ' Execute has no isSettingValue branch.
                accessor.result = EmptyType.Result()
                accessor.resolved = True
            End With

            Return accessor.result
        End Function

    End Class

End Class
