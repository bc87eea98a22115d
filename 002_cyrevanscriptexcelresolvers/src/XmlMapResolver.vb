' Resolves the XmlMap member of an Excel list object into an XML map value. The single action
' takes no parameters and accepts only a previous result typed as a list object. It reads XmlMap
' through late binding, stores the wrapped ExcelXmlMapType result on the accessor and then marks
' the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XmlMapResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_listobject_xmlmap(ResolverActionAttributes.None)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XmlMap"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xmlmap"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xmlmap"
        End Get
    End Property

    Public Class action_listobject_xmlmap
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here match the enclosing resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelXmlMapType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of any other type id is refused, so Execute can assume the object
            ' carries an XmlMap member.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim item As Object = accessor.prev.result.Obj
            ' The value read is handed to ExcelXmlMapType.Result as is, so a later step in the
            ' chain sees it under the XML map type id.
            Dim r As Object = item.XmlMap
            accessor.result = ExcelXmlMapType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
