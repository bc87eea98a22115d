' Registers a script element named InsertNodeBefore for custom XML node values and forwards the
' call to the wrapped node object. InitializeMetadata builds one action with five declared
' parameters and adds it to the action list. At run time, CanHandle accepts the action when the
' previous element's result carries the custom XML node type id. Execute then parses the supplied
' arguments and invokes InsertNodeBefore on that result's object, accepting either four or five
' arguments.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an IElementResolver
''' without a direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class InsertNodeBeforeResolver
 Inherits AbstractOfficeResolver
 Protected Overrides Sub InitializeMetadata()
    Dim __act1 = New action_customxmlnode_insertnodebefore(ResolverActionAttributes.None)


    ' Only the third of the five parameters has a name and a type other than the generic object
    ' id.
    Dim param1 = New ElementResolverParameter("", ObjectType.Id, False)
    __act1.Add(param1)

    Dim param2 = New ElementResolverParameter("", ObjectType.Id, False)
    __act1.Add(param2)

    Dim param3 = New ElementResolverParameter("NodeType", OfficeMsoCustomXMLNodeTypeType.Id, False)
    __act1.Add(param3)

    Dim param4 = New ElementResolverParameter("", ObjectType.Id, False)
    __act1.Add(param4)

    Dim param5 = New ElementResolverParameter("", ObjectType.Id, False)
    __act1.Add(param5)
    _actions.Add(__act1)

 End Sub

 Public Overrides ReadOnly Property Name As String
  Get
   Return "InsertNodeBefore"
  End Get
 End Property

 Public Overrides ReadOnly Property SubjectTypeIds As String
  Get
   Return OfficeCustomXMLNodeType.Id
  End Get
 End Property
 
 Public Overrides ReadOnly Property ResultTypeIds As String
  Get
   Return EmptyType.Id
  End Get
 End Property
 

 Public Shared ReadOnly Property Id As String
  Get
   Return "office.insertnodebefore"
  End Get
 End Property

 ''' <summary>
 ''' The instance id returns the shared Id, so the class-level key and the instance key are always
 ''' the same string.
 ''' </summary>
 Public Overrides ReadOnly Property TypeId As String
  Get
   Return Id
  End Get
 End Property

 
 Public Overrides ReadOnly Property ImageKeys As String
  Get
   Return "insertnodebefore"
  End Get
 End Property

 
 Public Class action_customxmlnode_insertnodebefore
     Inherits ElementResolverAction


     Public Sub New(attributes as ResolverActionAttributes)
         MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, EmptyType.Id)
     End Sub


     Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' The action matches only when the type id string of the preceding element's result
         ' equals the node type id. Any other subject makes this action decline.
         If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id
             Return True
         Else
             Return False
         End If
     End Function

     ''' <summary>
     ''' Where (MsoCustomXMLNodeType)
     ''' PreviousNode (CustomXMLNode)
     ''' Text (String)
     ''' NamespaceURI (String)
     ''' NodeType (MsoCustomXMLNodeType)
     ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        
        ' The number of supplied arguments picks the call shape: four leave out the node type, and
        ' five pass it last. With any other count neither branch runs, resolved is not set here,
        ' and whatever accessor.result already held is returned.
        If accessor.Has4Params

            Dim target_obj = accessor.prev.result.Obj

            Dim where = ScriptUtils.ParseAccessorParam(accessor.param1)'As MsoCustomXMLNodeType
            Dim previousNode = ScriptUtils.ParseAccessorParam(accessor.param2)'As CustomXMLNode
            Dim text = ScriptUtils.ParseAccessorParam(accessor.param3)'As String
            Dim namespaceURI = ScriptUtils.ParseAccessorParam(accessor.param4)'As String
             
            target_obj.InsertNodeBefore(where, previousNode, text, namespaceURI)

            'no return
            accessor.result = accessor.prev.result
            ' The preceding node result is stored as this element's value, because no return value
            ' of InsertNodeBefore is kept. The chain therefore continues on the same node.
            accessor.resolved = True

        ElseIf accessor.Has5Params

            Dim target_obj = accessor.prev.result.Obj

            Dim where = ScriptUtils.ParseAccessorParam(accessor.param1)'As MsoCustomXMLNodeType
            Dim previousNode = ScriptUtils.ParseAccessorParam(accessor.param2)'As CustomXMLNode
            Dim text = ScriptUtils.ParseAccessorParam(accessor.param3)'As String
            Dim namespaceURI = ScriptUtils.ParseAccessorParam(accessor.param4)'As String
            Dim nodeType = ScriptUtils.ParseAccessorParam(accessor.param5)'As MsoCustomXMLNodeType
             
            target_obj.InsertNodeBefore(where, previousNode, text, namespaceURI, nodeType)

            'no return
            accessor.result = accessor.prev.result
            accessor.resolved = True

        End If


        Return accessor.result
    End Function
 End Class
End Class
