' Exposes the RootElementName property of an XML map as a read-only script element that yields a
' string. A single action is registered. It accepts a previous result whose type ID is
' ExcelXmlMapType.ID, reads the property from that object and wraps it as a StringType result.
' Execute does not look at isSettingValue, so every use goes down the read path.
Imports System
Imports System.ComponentModel.Composition
Imports Microsoft.VisualBasic
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class RootElementNameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' XmlMap.RootElementName (Type: String)
        Dim action_xmlmap_rootelementname As New action_xmlmap_rootelementname(Nothing)
        _actions.Add(action_xmlmap_rootelementname)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RootElementName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return _
                ExcelXmlMapType.ID
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return _
                StringType.ID
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rootelementname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rootelementname"
        End Get
    End Property

    Public Class action_xmlmap_rootelementname
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.ID, StringType.ID)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope, context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Selects this action only when the previous step produced an XML map; scope and
            ' context are ignored.
            If accessor.prev.result.TypeId = ExcelXmlMapType.ID Then
                Return True
            Else
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' property without parameters
            Dim subject = accessor.prev.result.Obj
            ' Read from the object held by the previous result, with no arguments passed.
            Dim [property] = subject.RootElementName
            ' CStr converts the value to a String before wrapping, so the result always carries
            ' StringType.ID.
            accessor.result = StringType.Result(CStr([property]))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
