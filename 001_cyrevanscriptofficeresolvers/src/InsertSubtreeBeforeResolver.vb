' Exposes InsertSubtreeBefore for custom XML node values as a script element, forwarding an XML
' string and a second object argument to the node held by the preceding result. One action is
' registered with two parameters. CanHandle accepts it only when the previous result has the
' custom XML node type id. Execute always reports an empty result after the call.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class InsertSubtreeBeforeResolver
 Inherits AbstractOfficeResolver
 Protected Overrides Sub InitializeMetadata()
    Dim __act1 = New action_customxmlnode_insertsubtreebefore(ResolverActionAttributes.None)


    ' XML is a named string parameter. The second is an unnamed object parameter, which Execute
    ' reads as accessor.param2.
    Dim param1 = New ElementResolverParameter("XML", StringType.Id, False)
    __act1.Add(param1)

    Dim param2 = New ElementResolverParameter("", ObjectType.Id, False)
    __act1.Add(param2)
    _actions.Add(__act1)

 End Sub

 Public Overrides ReadOnly Property Name As String
  Get
   Return "InsertSubtreeBefore"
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
   Return "office.insertsubtreebefore"
  End Get
 End Property

 Public Overrides ReadOnly Property TypeId As String
  Get
   Return Id
  End Get
 End Property

 
 Public Overrides ReadOnly Property ImageKeys As String
  Get
   Return "insertsubtreebefore"
  End Get
 End Property

 
 Public Class action_customxmlnode_insertsubtreebefore
     Inherits ElementResolverAction


     Public Sub New(attributes as ResolverActionAttributes)
         MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, EmptyType.Id)
     End Sub


     Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id
             Return True
         Else
             Return False
         End If
     End Function

     ''' <summary>
     ''' XML (String)
     ''' BoundObject (Object)
     ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        
        ' No argument count is checked here. Both positions are always parsed before the call.
        Dim target_obj = accessor.prev.result.Obj

        Dim xML = ScriptUtils.ParseAccessorParam(accessor.param1)'As String
        Dim boundObject = ScriptUtils.ParseAccessorParam(accessor.param2)'As Object
         
        target_obj.InsertSubtreeBefore(xML, boundObject)

        'no return
        accessor.result = EmptyType.Result()
        ' The result is replaced with an empty-type value rather than the node, so later elements
        ' receive the empty type and not the subject node.
        accessor.resolved = True

        Return accessor.result
    End Function
 End Class
End Class
