' Resolves msoBalloonErrorCOMFailure to the integer 9 for a balloon-error-type subject. Lookup
' relies on the overridden metadata properties. Evaluation relies on the nested action that
' InitializeMetadata registers.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Export lets a MEF container discover the class as an IElementResolver without other code naming
''' it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBalloonErrorCOMFailureResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorCOMFailure"
        End Get
    End Property

    ''' <summary>
    ''' IntegerType is the result type, matching the IntegerType.Result value that Execute produces.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonErrorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonerrortype.msoballoonerrorcomfailure"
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
            MyBase.New("noparam", attributes, OfficeMsoBalloonErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only argument-free uses pass, so Execute never runs through this action for a call
            ' with arguments.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' The constant is a literal, so every evaluation returns an integer result of 9.
            _result = IntegerType.Result(9)

            ' The result is kept on the accessor, which is marked resolved before the same value
            ' is returned.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
