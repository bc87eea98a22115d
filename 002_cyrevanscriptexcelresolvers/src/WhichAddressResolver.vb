' Exposes a "WhichAddress" property on Excel mailer objects to scripts. The resolver is exported
' through MEF as an IElementResolver. It accepts mailer subjects and yields Object results. Its
' single action reads or writes the mailer's WhichAddress member through late binding, depending
' on whether the accessor is setting a value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class WhichAddressResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the action that does the real work; without it the resolver would match nothing.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_mailer_whichaddress As New action_mailer_whichaddress(ResolverActionAttributes.None)
        _actions.Add(action_mailer_whichaddress)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WhichAddress"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelMailerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.whichaddress"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "whichaddress"
        End Get
    End Property

    Public Class action_mailer_whichaddress
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' The decision rests only on the type id of the previous result, so both reads and
        ''' assignments are accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelMailerType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is converted to a string and passed through
                ' ScriptUtils.UndoubleQuotes before it is stored.
                Dim str As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))

                Dim ex As Object = accessor.prev.result.Obj
                ' The member is bound at run time on the Object, so a subject without WhichAddress
                ' fails here.
                ex.WhichAddress = str
                ' Assignment returns the mailer result itself, keeping the subject available for
                ' further chained access.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim ex As Object = accessor.prev.result.Obj
                Dim val As Object = ex.WhichAddress
                ' A read wraps the raw value as an ObjectType result, matching ResultTypeIds.
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
