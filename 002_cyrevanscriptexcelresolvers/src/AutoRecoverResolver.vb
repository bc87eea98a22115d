' Exposes the application's AutoRecover object to scripts as a read-only element, typed with its
' own AutoRecover script type. That typing lets later steps in the expression resolve members on
' the returned object. The exported resolver carries the metadata and one action. That action
' accepts only an application subject, and Execute has no setting branch, so every call reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types
Imports cyrevan.script.common
Imports cyrevan.script.common.types

''' <summary>
''' Corresponds to excel object model  <see cref="AutoRecover"></see>
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class AutoRecoverResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' Registers the single action, which reads the property from application subjects.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim action_application_autorecover As New action_application_autorecover(ResolverActionAttributes.NORMAL)
      _actions.Add(action_application_autorecover)
   End Sub


   Public Overrides ReadOnly Property Name() As String
      Get
         Return "AutoRecover"
      End Get
   End Property

   Public Overrides ReadOnly Property SubjectTypeIds() As String
      Get
         Return ExcelApplicationType.Id
      End Get
   End Property

   ''' <summary>
   ''' The result type is the dedicated AutoRecover type, not a primitive, so the returned object
   ''' can itself be the subject of further resolvers.
   ''' </summary>
   Public Overrides ReadOnly Property ResultTypeIds() As String
      Get
         Return ExcelAutoRecoverType.Id
      End Get
   End Property

   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.autorecover"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys() As String
      Get
         Return "autorecover"
      End Get
   End Property

   Public Class action_application_autorecover
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         ' The subject id is the application type, and the result id matches ResultTypeIds.
         MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelAutoRecoverType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Only an exact application type id is accepted; every other subject returns False.
         If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
            Return True
         End If

         Return False
      End Function


      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

         Dim target As Object = accessor.prev.result.Obj
         ' Late-bound read of the property from the application object, resolved at run time.
         Dim value As Object = target.AutoRecover
         ' Wraps the returned object with the AutoRecover type's Result, so its type id becomes
         ' that type's Id for the next step.
         accessor.result = ExcelAutoRecoverType.Result(value)
         accessor.resolved = True

         Return accessor.result
      End Function

   End Class
End Class
