Imports System
Imports System.ComponentModel.Composition
Imports Microsoft.VisualBasic
Imports cyrevan.script.common

''' <summary>
''' Exported under IElementResolver for MEF discovery.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RootElementNamespaceResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers this resolver's only action, built with Nothing for its attributes and appended to
    ''' the inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' XmlMap.RootElementNamespace (Type: XmlNamespace)
        Dim action_xmlmap_rootelementnamespace As New action_xmlmap_rootelementnamespace(Nothing)
        _actions.Add(action_xmlmap_rootelementnamespace)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RootElementNamespace"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' These subject and result type IDs match the ones the action hands to its base
            ' constructor, so resolver and action describe the same XmlMap-to-XmlNamespace step.
            Return _
                ExcelXmlMapType.ID
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return _
                ExcelXmlNamespaceType.ID
        End Get
    End Property

    ''' <summary>
    ''' Shared so the ID can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rootelementnamespace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rootelementnamespace"
        End Get
    End Property

    ''' <summary>
    ''' Read-only action. Execute never checks isSettingValue, so an assignment in script still only
    ''' reads the namespace.
    ''' </summary>
    Public Class action_xmlmap_rootelementnamespace
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' "xmlmap" is passed with the subject and result type IDs, and attributes goes through
            ' unchanged, which is Nothing when the action is built by InitializeMetadata.
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.ID, ExcelXmlNamespaceType.ID)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope, context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Only the type ID of the previous step's result is tested, so any value typed as an
            ' XmlMap is accepted and everything else falls through to False.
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
            ' Reads the member straight off the previous result object, relying on it being an
            ' XmlMap, the only case CanHandle accepts.
            Dim [property] = subject.RootElementNamespace
            ' The raw namespace object is wrapped without string conversion, so later steps can
            ' reach its own members through the XmlNamespace type.
            accessor.result = ExcelXmlNamespaceType.Result([property])
            ' The wrapped value is kept on the accessor and flagged resolved, and the same object
            ' is also returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
