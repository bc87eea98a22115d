' Reads or assigns the ConnectString of an Office data source object from script, returning the
' string on read. The resolver is found through its MEF IElementResolver export, and
' InitializeMetadata registers one nested action for it. That action's CanHandle matches on the
' previous step's result type. Its Execute then either assigns the string or reads it, always
' working on the object held in accessor.prev.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ConnectStringResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_officedatasourceobject_connectstring As New action_officedatasourceobject_connectstring(0)
        _actions.Add(action_officedatasourceobject_connectstring)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "ConnectString"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.connectstring"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shared Id, so the type-level identifier and the instance-level identifier
    ''' stay the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connectstring"
        End Get
    End Property

    Public Class action_officedatasourceobject_connectstring
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This resolver is chosen only when the previous step's result carries the data source
            ' object type id; all other subjects return False.
            If accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' On assignment the script's string value goes through ScriptUtils.UndoubleQuotes and
            ' is stored on the object. The data source object, not the string, becomes the result,
            ' so the chain can continue on it. On read the current ConnectString is wrapped as a
            ' StringType result.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim subj = accessor.prev.result.Obj
                subj.ConnectString = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj = accessor.prev.result.Obj
                Dim v = subj.ConnectString
                accessor.result = StringType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
