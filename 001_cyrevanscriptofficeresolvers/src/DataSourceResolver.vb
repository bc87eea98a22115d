' Implements the DataSource element for office data source objects, which can both read and assign
' the underlying DataSource property. Exported through MEF as an IElementResolver, the class
' registers one action with no parameters in InitializeMetadata and declares the subject and
' string result type ids in its properties. Execute branches on the accessor's isSettingValue
' flag. An assignment writes the value after it passes through UndoubleQuotes and keeps the
' subject as the result, while a read wraps the property in a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "OfficeDataSourceObject interface"

#Region "resolver declaration"
<Export(GetType(IElementResolver))>
Public Class DataSourceResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Add available actions
        _actions.Add(New action_officedatasourceobject_datasource(0))
    End Sub

#Region "type attributes"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataSource"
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
            Return "office.datasource"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datasource"
        End Get
    End Property

#End Region

#Region "resolver actions"
    Public Class action_officedatasourceobject_datasource
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, StringType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim _value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim _office As Object = accessor.prev.result.Obj
                _office.DataSource = _value
                ' After a set, the result is the previous element's result, not the new string, so
                ' the accessor still holds the data source object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim _office As Object = accessor.prev.result.Obj
                Dim result As Object = _office.DataSource
                ' On a read, the property is converted with CStr and wrapped as a string result,
                ' matching ResultTypeIds.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
#End Region

End Class
#End Region

#End Region
