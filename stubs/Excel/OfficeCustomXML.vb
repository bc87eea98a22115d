' Stand-in for Office (no Office, no COM on these machines): the custom XML parts of a workbook,
' parsed and queried with System.Xml.
Imports System.Xml

Namespace Excel

    Public Class CustomXMLParts
        Inherits OfficeCollection(Of CustomXMLPart)

        Public Function Add(XML As Object, Optional SchemaCollection As Object = Nothing) As CustomXMLPart
            Dim part As New CustomXMLPart()
            part.Document.LoadXml(CStr(XML))
            Items.Add(part)
            Return part
        End Function
    End Class

    Public Class CustomXMLPart
        Friend ReadOnly Document As New XmlDocument()

        Public ReadOnly Property DocumentElement As CustomXMLNode
            Get
                Return CustomXMLNode.Wrap(Document.DocumentElement)
            End Get
        End Property

        Public Function SelectSingleNode(XPath As Object) As CustomXMLNode
            ' Prefixed XPath throws here because no namespace manager is passed, while Office
            ' resolves prefixes through the part's NamespaceManager.
            Return CustomXMLNode.Wrap(Document.SelectSingleNode(CStr(XPath)))
        End Function
    End Class

    Public Class CustomXMLNode
        Private ReadOnly _node As XmlNode

        Private Sub New(node As XmlNode)
            _node = node
        End Sub

        Friend Shared Function Wrap(node As XmlNode) As CustomXMLNode
            Return If(node Is Nothing, Nothing, New CustomXMLNode(node))
        End Function

        Public ReadOnly Property BaseName As String
            Get
                Return _node.LocalName
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return _node.InnerText
            End Get
        End Property
    End Class

End Namespace
