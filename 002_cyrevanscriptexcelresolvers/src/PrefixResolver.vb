' Reads the prefix of an XML namespace object for script. One parameterless action is registered,
' and its CanHandle accepts the accessor only when the preceding result is typed as an XML
' namespace. Execute reads Prefix from the wrapped object, converts it with CStr and returns it as
' a String result. The class is exported through MEF as an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' XmlNamespace.Prefix Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrefixResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_xmlnamespace_prefix(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Prefix"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlNamespaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.prefix"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PrefixResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "prefix"
        End Get
    End Property

    ''' <summary>
    ''' XmlNamespace.Prefix Action.
    ''' </summary>
    Class action_xmlnamespace_prefix
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here repeat SubjectTypeIds and ResultTypeIds, so
            ' keep them in step when changing either.
            MyBase.New("xmlnamespace", attributes, ExcelXmlNamespaceType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlNamespaceType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This path is read-only: isSettingValue is not checked, so it runs even when the
            ' accessor carries a value.
            Dim obj = accessor.prev.result.Obj
            Dim value As Object = obj.Prefix
            ' CStr gives the String that StringType.Result wraps, matching ResultTypeIds.
            accessor.result = StringType.Result(CStr(value))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
