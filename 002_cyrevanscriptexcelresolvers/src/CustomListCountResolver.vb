' Lets a script read the application's CustomListCount as an integer. The exported resolver
' registers one action, and that action declares the application type as its subject and the
' integer type as its result. CanHandle accepts only a preceding application result. Execute reads
' the count by late binding, wraps it as an integer result, and marks the accessor resolved. The
' action is read-only, because Execute has no branch for assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CustomListCountResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_application_customlistcount(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CustomListCount"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelApplicationType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         ' The declared result type id matches the wrapper that Execute applies, so the metadata
         ' and the runtime result agree.
         Return IntegerType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.customlistcount"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "customlistcount"
      End Get
   End Property
#End Region

#Region "action_application_customlistcount"
   Public Class action_application_customlistcount
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' Matching depends only on the previous result's type id being the application type.
         If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         Dim prev As Object = accessor.prev.result.Obj
         ' This is a late-bound property read on Object; a missing member or a null object
         ' surfaces as a runtime exception.
         Dim o As Object = prev.CustomListCount
         accessor.result = IntegerType.Result(o)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class
#End Region
End Class
