' Registers an Inspect script element that works on two subject types, a document inspector and an
' IDocumentInspector, each with its own nested action. InitializeMetadata adds both actions to the
' action list. Each action's CanHandle picks the one matching the previous result's type id. The
' first action forwards status and results arguments, and the second forwards a document, status,
' result and action. Both finish with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class InspectResolver
 Inherits AbstractOfficeResolver
 Protected Overrides Sub InitializeMetadata()
    Dim __act1 = New action_documentinspector_inspect(ResolverActionAttributes.None)


    ' Status and Results belong to the first action only. The second action declares its own four
    ' parameters below.
    Dim param1 = New ElementResolverParameter("Status", OfficeMsoDocInspectorStatusType.Id, False)
    __act1.Add(param1)

    Dim param2 = New ElementResolverParameter("Results", StringType.Id, False)
    __act1.Add(param2)
    _actions.Add(__act1)

    ' The local names continue at param4, but these parameters are added to the second action. Its
    ' Execute reads them as accessor.param1 to param4.
    Dim __act2 = New action_idocumentinspector_inspect(ResolverActionAttributes.None)


    Dim param4 = New ElementResolverParameter("Doc", ObjectType.Id, False)
    __act2.Add(param4)

    Dim param5 = New ElementResolverParameter("Status", OfficeMsoDocInspectorStatusType.Id, False)
    __act2.Add(param5)

    Dim param6 = New ElementResolverParameter("Result", StringType.Id, False)
    __act2.Add(param6)

    Dim param7 = New ElementResolverParameter("Action", StringType.Id, False)
    __act2.Add(param7)
    _actions.Add(__act2)

 End Sub

 Public Overrides ReadOnly Property Name As String
  Get
   Return "Inspect"
  End Get
 End Property

 Public Overrides ReadOnly Property SubjectTypeIds As String
  Get
   ' Both subject ids are joined by a comma to list every type this resolver accepts. Each
   ' action's CanHandle then matches exactly one of them.
   Return OfficeDocumentInspectorType.Id + "," + OfficeIDocumentInspectorType.Id
  End Get
 End Property
 
 Public Overrides ReadOnly Property ResultTypeIds As String
  Get
   Return EmptyType.Id
  End Get
 End Property
 

 Public Shared ReadOnly Property Id As String
  Get
   Return "office.inspect"
  End Get
 End Property

 Public Overrides ReadOnly Property TypeId As String
  Get
   Return Id
  End Get
 End Property

 
 Public Overrides ReadOnly Property ImageKeys As String
  Get
   Return "inspect"
  End Get
 End Property

 
 Public Class action_documentinspector_inspect
     Inherits ElementResolverAction


     Public Sub New(attributes as ResolverActionAttributes)
         MyBase.New("documentinspector", attributes, OfficeDocumentInspectorType.Id, EmptyType.Id)
     End Sub


     Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = OfficeDocumentInspectorType.Id
             Return True
         Else
             Return False
         End If
     End Function

     ''' <summary>
     ''' Status (MsoDocInspectorStatus)
     ''' Results (String)
     ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        
        ' Neither Execute checks the supplied argument count. The declared positions are parsed
        ' unconditionally and passed straight to Inspect.
        Dim target_obj = accessor.prev.result.Obj

        Dim status = ScriptUtils.ParseAccessorParam(accessor.param1)'As MsoDocInspectorStatus
        Dim results = ScriptUtils.ParseAccessorParam(accessor.param2)'As String
         
        target_obj.Inspect(status,results)

        'no return
        accessor.result = EmptyType.Result()
        accessor.resolved = True

        Return accessor.result
    End Function
 End Class

 Public Class action_idocumentinspector_inspect
     Inherits ElementResolverAction


     Public Sub New(attributes as ResolverActionAttributes)
         ' This action is declared with the IDocumentInspector subject id, the second entry in
         ' SubjectTypeIds.
         MyBase.New("idocumentinspector", attributes, OfficeIDocumentInspectorType.Id, EmptyType.Id)
     End Sub


     Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Returns True only for the IDocumentInspector id; a document inspector value goes to the
         ' first action instead.
         If accessor.prev.result.TypeId = OfficeIDocumentInspectorType.Id
             Return True
         Else
             Return False
         End If
     End Function

     ''' <summary>
     ''' Doc (_Document)
     ''' Status (MsoDocInspectorStatus)
     ''' Result (String)
     ''' Action (MsoProofingToolAction)
     ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        
        Dim target_obj = accessor.prev.result.Obj

        Dim doc = ScriptUtils.ParseAccessorParam(accessor.param1)'As _Document
        Dim status = ScriptUtils.ParseAccessorParam(accessor.param2)'As MsoDocInspectorStatus
        Dim result = ScriptUtils.ParseAccessorParam(accessor.param3)'As String
        Dim action = ScriptUtils.ParseAccessorParam(accessor.param4)'As MsoProofingToolAction
         
        ' All four parsed arguments go to Inspect in declared order, with the Doc argument first.
        target_obj.Inspect(doc, status, result, action)

        'no return
        accessor.result = EmptyType.Result()
        ' The empty-type result replaces the inspector value, so later elements do not receive the
        ' inspector.
        accessor.resolved = True

        Return accessor.result
    End Function
 End Class
End Class
