' Gives scripts read access to the Statement property of a server-policy object produced by the
' previous step of an element access. The resolver registers one action whose CanHandle accepts
' only OfficeServerPolicyType.Id results. That action's Execute fetches Statement late-bound and
' returns it as a StringType result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StatementResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_serverpolicy_statement

        actionClass = New action_serverpolicy_statement(ResolverActionAttributes.None)
        _actions.Add(actionClass)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Statement"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeServerPolicyType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can refer to the resolver's id without an instance; TypeId returns the
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.statement"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "statement"
        End Get
    End Property

    Public Class action_serverpolicy_statement : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeServerPolicyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Execute has no branch on accessor.isSettingValue, so it performs the same read
            ' however it is called and never assigns to the object.
            Dim obj As Object = accessor.prev.result.Obj
            Dim val As Object = obj.Statement
            ' CStr turns whatever the late-bound read returns into a String before
            ' StringType.Result wraps it; a value that cannot be converted can raise an
            ' InvalidCastException here.
            accessor.result = StringType.Result(CStr(val))
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
