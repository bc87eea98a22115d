' Wraps the InvalidateControl call of a ribbon UI object as a script element that takes a single
' control id string. The only action accepts values whose type id is the IRibbonUI id. It forwards
' the parsed argument to InvalidateControl and reports an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class InvalidateControlResolver
 Inherits AbstractOfficeResolver
 Protected Overrides Sub InitializeMetadata()
    Dim __act1 = New action_iribbonui_invalidatecontrol(ResolverActionAttributes.None)


    ' ControlID is the sole parameter, and Execute reads it as accessor.param1.
    Dim param1 = New ElementResolverParameter("ControlID", StringType.Id, False)
    __act1.Add(param1)
    _actions.Add(__act1)

 End Sub

 Public Overrides ReadOnly Property Name As String
  Get
   Return "InvalidateControl"
  End Get
 End Property

 Public Overrides ReadOnly Property SubjectTypeIds As String
  Get
   Return OfficeIRibbonUIType.Id
  End Get
 End Property
 
 Public Overrides ReadOnly Property ResultTypeIds As String
  Get
   Return EmptyType.Id
  End Get
 End Property
 

 Public Shared ReadOnly Property Id As String
  Get
   Return "office.invalidatecontrol"
  End Get
 End Property

 Public Overrides ReadOnly Property TypeId As String
  Get
   Return Id
  End Get
 End Property

 
 Public Overrides ReadOnly Property ImageKeys As String
  Get
   Return "invalidatecontrol"
  End Get
 End Property

 
 Public Class action_iribbonui_invalidatecontrol
     Inherits ElementResolverAction


     Public Sub New(attributes as ResolverActionAttributes)
         MyBase.New("iribbonui", attributes, OfficeIRibbonUIType.Id, EmptyType.Id)
     End Sub


     Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = OfficeIRibbonUIType.Id
             Return True
         Else
             Return False
         End If
     End Function

     ''' <summary>
     ''' ControlID (String)
     ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        
        Dim target_obj = accessor.prev.result.Obj

        ' The argument is parsed without a count check. Whatever ParseAccessorParam returns
        ' reaches InvalidateControl directly.
        Dim controlID = ScriptUtils.ParseAccessorParam(accessor.param1)'As String
         
        target_obj.InvalidateControl(controlID)

        'no return
        accessor.result = EmptyType.Result()
        ' An empty-type result replaces the ribbon value, so no later element in the chain
        ' receives the ribbon through this one.
        accessor.resolved = True

        Return accessor.result
    End Function
 End Class
End Class
