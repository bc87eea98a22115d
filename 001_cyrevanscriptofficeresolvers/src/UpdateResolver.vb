' Lets a script call Update on a COM add-ins collection. One MEF-exported resolver carries one
' action, and that action is chosen when the previous step's TypeId is OfficeCOMAddInsType.
' Execute calls Update on the wrapped object through late binding and returns an empty result. The
' step therefore does work on the collection but hands no value to any following step.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UpdateResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_comaddins_update(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Update"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCOMAddInsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType as the result id marks this as a call made for its effect, consistent with
            ' EmptyType.Result() in Execute.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.update"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UpdateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "update"
        End Get
    End Property

    Public Class action_comaddins_update
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The action is built with Nothing attributes and the COM add-ins and EmptyType ids
            ' that it checks and returns below.
            MyBase.New("comaddins", attributes, OfficeCOMAddInsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The match is on the previous result's TypeId only. Any other subject type returns
            ' False.
            If accessor.prev.result.TypeId = OfficeCOMAddInsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' The late-bound Update call runs with no arguments. An exception here propagates and
            ' accessor.resolved stays unchanged.
            prevObj.Update()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
