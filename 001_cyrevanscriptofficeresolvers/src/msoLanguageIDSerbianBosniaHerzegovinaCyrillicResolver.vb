' Answers a zero-argument member on a subject typed OfficeMsoLanguageIDType with the fixed integer
' 7194. That subject type is the type id MsoLanguageIDResolver stamps on its result, linking the
' two in a member chain. The outer class supplies the name, type ids and dotted id, and registers
' a single nested action; CanHandle admits only calls without arguments and Execute writes the
' constant.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports cyrevan.script.office.types

''' <summary>
''' Exported via MEF as IElementResolver so any composition importing that contract discovers it.
''' </summary>
<Export(GetType(IElementResolver))>
   Public Class msoLanguageIDSerbianBosniaHerzegovinaCyrillicResolver
       Inherits AbstractOfficeResolver

       Protected Overrides Sub InitializeMetadata()
           Dim resolveAction As action_noparam = New action_noparam(ResolverActionAttributes.Isolated)
           Me._actions.Add(resolveAction)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "msoLanguageIDSerbianBosniaHerzegovinaCyrillic"
           End Get
       End Property
       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return IntegerType.Id
           End Get
       End Property
       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return OfficeMsoLanguageIDType.Id
           End Get
       End Property

       ''' <summary>
       ''' Extends MsoLanguageIDResolver.Id with a lowercase suffix; TypeId returns this string so
       ''' static and instance ids agree.
       ''' </summary>
       Public Shared ReadOnly Property Id() As String
           Get
               Return "office.msolanguageid.msolanguageidserbianbosniaherzegovinacyrillic"
           End Get
       End Property
       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property
       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "constant"
           End Get
       End Property

       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(attributes As ResolverActionAttributes)
               ' The subject and result ids passed here must match the outer SubjectTypeIds and
               ' ResultTypeIds.
               MyBase.New("noparam", attributes, OfficeMsoLanguageIDType.Id, IntegerType.Id)
           End Sub
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

               If accessor.Has0Params Then
                   Return True
               Else
                   Return False
               End If
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

               ' Execute reads none of its parameters, so every call yields 7194; resolved is set
               ' and the same result object is returned.
               accessor.result = IntegerType.Result(7194)
               accessor.resolved = True
               Return accessor.result

           End Function
       End Class

   End Class
