' Lets scripts read and assign the ServerFillColor flag of an Excel OLE DB connection. The class
' is exported through MEF and registers one action. That action's CanHandle requires an OLE DB
' connection subject. Its Execute splits on accessor.isSettingValue. An assignment writes the flag
' and keeps the connection as the result. A read returns the current flag wrapped as a boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ServerFillColorResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the resolver's single action, with no attribute flags.
        Dim action1 As New action_oledbconnection_serverfillcolor(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_oledbconnection_serverfillcolor : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Returns True only when the previous element resolved to an OLE DB connection.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then ' set value case
                ' The assigned value is read from accessor.value.BooleanVal and passed through
                ' ScriptUtils.UndoubleQuotes before being written to ServerFillColor.
                Dim param = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subObj = accessor.prev.result.Obj
                subObj.ServerFillColor = param

                ' A set leaves the chain's result as the connection itself. For example, after
                ' assigning ServerFillColor, the next step still resolves against the same OLE DB
                ' connection.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else ' get value case
                Dim subObj = accessor.prev.result.Obj
                Dim propVal = subObj.ServerFillColor
                ' A read wraps the current flag as a BooleanType result, matching ResultTypeIds.
                Dim result = BooleanType.Result(propVal)

                accessor.result = result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerFillColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelOLEDBConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, keeping the class-level and instance identities equal.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.serverfillcolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "serverfillcolor"
        End Get
    End Property
End Class
