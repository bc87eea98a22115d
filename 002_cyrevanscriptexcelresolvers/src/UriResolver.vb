Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Handle the Excel Object Uri
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class UriResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action only: the address is read from XML namespace objects.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_xmlnamespace_uri(0)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Get the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Uri"
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of subject type ids that are accepted by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXmlNamespaceType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of result type ids that are returned by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.uri"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "uri"
        End Get
    End Property

    Public Class action_xmlnamespace_uri
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlnamespace", attributes, ExcelXmlNamespaceType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only an XML namespace result reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelXmlNamespaceType.Id, True, False)
        End Function

        ''' <summary>
        ''' isSettingValue is not checked, so every use reads the value and there is no
        ''' assignment path.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim ret = obj.Uri

            ' The address is wrapped as a string result, so later steps work on the text
            ' rather than on the namespace object.
            accessor.result = StringType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
