' Lets scripts read and assign the Message of an Excel routing slip. The MEF Export attribute
' publishes the class as an IElementResolver, and it registers one action whose subject is the
' routing slip type and whose result is the generic object type. The action's Execute branches on
' whether the accessor is assigning. An assignment writes text to the wrapped object and hands
' back the slip itself. A read wraps the current Message as an object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MessageResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so every Message step on a routing slip runs through
        ' action_routingslip_message.
        Dim action = New action_routingslip_message(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Message"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRoutingSlipType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.message"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "message"
        End Get
    End Property


    Public Class action_routingslip_message
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the preceding result carries the routing slip type id;
            ' scope and context play no part.
            If accessor.prev.result.TypeId = ExcelRoutingSlipType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' for assign value to a member, ex: workbook.title = "test"
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))

                ' The value is read through AnyVal, made into a string with CStr and passed
                ' through UndoubleQuotes before it reaches Message.
                accessor.prev.result.Obj.Message = val
                ' Returning the routing slip rather than the new text keeps the receiver as this
                ' step's result after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim res = (accessor.prev.result.Obj).Message
                ' Reads come back as ObjectType results, in line with ResultTypeIds.
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class
End Class
