' Supplies msoBalloonButtonSnooze as an integer constant equal to -11 on the balloon-button-type
' subject. The lookup data comes from the overridden properties. Evaluation goes through the
' nested action, which accepts only argument-free uses.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Through the MEF Export attribute, the class is offered to a composition container under the
''' IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBalloonButtonSnoozeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonSnooze"
        End Get
    End Property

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

    ''' <summary>
    ''' The shared Id lets other code refer to this element without an instance, and TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonbuttontype.msoballoonbuttonsnooze"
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
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params gates the action, so a reference written with arguments is not handled by
            ' it.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' Scope and context are ignored, and the result is always the literal -11.
            _result = IntegerType.Result(-11)

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
