' Exposes the Introduction property of an envelope value as a script element that can be both read
' and assigned. One action is registered with no parameters. Execute branches on whether the
' accessor is setting a value.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IntroductionResolver
 Inherits AbstractOfficeResolver
 Protected Overrides Sub InitializeMetadata()
    Dim __act1 = New action_msoenvelope_introduction(ResolverActionAttributes.None)

    _actions.Add(__act1)

 End Sub

 Public Overrides ReadOnly Property Name As String
  Get
   Return "Introduction"
  End Get
 End Property

 Public Overrides ReadOnly Property SubjectTypeIds As String
  Get
   Return OfficeMsoEnvelopeType.Id
  End Get
 End Property
 
 Public Overrides ReadOnly Property ResultTypeIds As String
  Get
   Return StringType.Id
  End Get
 End Property
 

 Public Shared ReadOnly Property Id As String
  Get
   Return "office.introduction"
  End Get
 End Property

 Public Overrides ReadOnly Property TypeId As String
  Get
   Return Id
  End Get
 End Property

 
 Public Overrides ReadOnly Property ImageKeys As String
  Get
   Return "introduction"
  End Get
 End Property

 
 Public Class action_msoenvelope_introduction
     Inherits ElementResolverAction


     Public Sub New(attributes as ResolverActionAttributes)
         ' The result type is string because the read path yields the property text. The set path
         ' still returns the envelope itself.
         MyBase.New("msoenvelope", attributes, OfficeMsoEnvelopeType.Id, StringType.Id)
     End Sub


     Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = OfficeMsoEnvelopeType.Id
             Return True
         Else
             Return False
         End If
     End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        
        ' On assignment, the incoming string value is passed through ScriptUtils.UndoubleQuotes
        ' before being stored on the envelope.
        If accessor.isSettingValue

            Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

            Dim target_obj = accessor.prev.result.Obj

            target_obj.Introduction = value

            ' After a set, the envelope's own result is kept as the element's value, so the chain
            ' stays on the envelope.
            accessor.result = accessor.prev.result
            accessor.resolved = True

        Else 
         
            Dim target_obj = accessor.prev.result.Obj

            Dim r = target_obj.Introduction


            ' On a read, the property value is converted with CStr and wrapped as a string result,
            ' matching ResultTypeIds.
            accessor.result = StringType.Result(CStr(r))
            accessor.resolved = True
        End If


        Return accessor.result
    End Function
 End Class
End Class
