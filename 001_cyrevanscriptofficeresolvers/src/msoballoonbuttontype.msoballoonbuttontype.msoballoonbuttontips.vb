' Defines msoBalloonButtonTips as a balloon-button-type constant whose value is the integer -13.
' The outer resolver exposes the name, the type ids and an image key. Its nested action, added
' once in InitializeMetadata, checks for zero arguments and then writes the constant into the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBalloonButtonTipsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonTips"
        End Get
    End Property

    ''' <summary>
    ''' The result type is IntegerType, which agrees with the Result that Execute builds through
    ''' IntegerType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonbuttontype.msoballoonbuttontips"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base arguments come in the order name, attributes, subject type id, result type
            ' id, and they must stay aligned with the properties above.
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' For example, referencing the name with no arguments yields an integer result of -13,
            ' the same on every call.
            _result = IntegerType.Result(-13)

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
