' Exposes an XML member to the script engine for two kinds of Excel object, smart tags and XML
' schemas, and produces a string in both cases. InitializeMetadata registers one action per
' subject type. When an element is resolved, each action's CanHandle compares the type id of the
' preceding result with its own subject type. Execute then reads that object's XML property
' through late binding, wraps the text as a StringType result and marks the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an IElementResolver
''' without any direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XMLResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Two actions are registered because SubjectTypeIds lists two subject types, and each
        ' action accepts exactly one of them.
        Dim action = New action_smarttag_xml(ResolverActionAttributes.None)
        _actions.Add(action)
        Dim action2 = New action_xmlschema_xml(ResolverActionAttributes.None)
        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XML"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Both subject type ids are joined into one comma-separated string, and these are the
            ' same two ids that the nested actions test for.
            Return ExcelSmartTagType.Id & "," & ExcelXmlSchemaType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xml"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xml"
        End Get
    End Property

    ''' <summary>
    ''' Handles the smart-tag case; it differs from action_xmlschema_xml only in the subject type id
    ''' it passes to the base constructor and tests in CanHandle.
    ''' </summary>
    Public Class action_smarttag_xml
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result decides the match; resolver, scope
            ' and context are not consulted.
            If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim item As Object = accessor.prev.result.Obj
            ' item is typed Object, so XML is looked up by name at run time, and an object without
            ' that member fails here rather than at compile time.
            Dim res As Object = item.XML
            accessor.result = StringType.Result(CStr(res))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the XML-schema case with the same late-bound read of XML as the smart-tag action.
    ''' </summary>
    Public Class action_xmlschema_xml
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlschema", attributes, ExcelXmlSchemaType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlSchemaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim item As Object = accessor.prev.result.Obj
            Dim res As Object = item.XML
            accessor.result = StringType.Result(CStr(res))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
