' Runs the LtrRun method of a text range object as a script statement that produces no value. One
' parameterless action is registered. CanHandle accepts only a prior result with the text range
' type id, and Execute calls the method late-bound for its effect on the range and returns an
' empty result. ResultTypeIds reports EmptyType.Id to match what Execute stores.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LtrRunResolver
    Inherits AbstractOfficeResolver

    Public Class action_textrange2_ltrrun
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            ' Called for its side effect only; any return value is discarded, and an exception
            ' from the call propagates before resolved is set.
            parent.LtrRun()

            ' Stores an empty result rather than passing the text range on, unlike the setter
            ' branches elsewhere that reuse accessor.prev.result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_textrange2_ltrrun(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LtrRun"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.ltrrun"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ltrrun"
        End Get
    End Property
End Class
