Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that imports that contract can find it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SchemaXmlResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Adds the resolver's one action to the inherited _actions list, with no extra attribute flags
    ''' set on it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_metaproperties_schemaxml As New action_metaproperties_schemaxml(ResolverActionAttributes.None)
        _actions.Add(action_metaproperties_schemaxml)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
             Return "SchemaXml"
        End Get
    End Property
    ''' <summary>
    ''' The subject and result type ids declared here are the same two ids passed to the action's
    ''' base constructor, so the resolver and its action describe the same step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMetaPropertiesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    ''' <summary>
    ''' The shared Id gives the type id without needing an instance, and TypeId returns the same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.schemaxml"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "schemaxml"
        End Get
    End Property
    ''' <summary>
    ''' Read-only navigation from meta properties to their schema XML, with no parameters.
    ''' </summary>
    Public Class action_metaproperties_schemaxml
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' Only the previous step's result type is checked; scope, context and the resolver
        ''' argument play no part in the decision.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id) Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute does not look at isSettingValue, so every call reads SchemaXml.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The object produced by the previous step in the accessor chain is the subject whose
            ' SchemaXml is read.
            Dim subject = accessor.prev.result.Obj
            Dim val = subject.SchemaXml
            ' Wrapped as a string, the type declared in ResultTypeIds.
            accessor.result = StringType.Result(val)
            ' Setting resolved marks this step as done, and the same wrapped value is both stored
            ' on the accessor and returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
