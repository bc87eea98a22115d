' Lets a script fetch a workbook's CustomDocumentProperties as an untyped object. The exported
' resolver registers a single action. That action's CanHandle matches only when the preceding
' element is a workbook. Execute reads the property through late binding on the wrapped workbook
' and stores the result on the accessor, marked as resolved. The result uses the generic object
' type, so later members resolve against whatever the engine can do with an untyped value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CustomDocumentPropertiesResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_workbook_customdocumentproperties(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CustomDocumentProperties"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelWorkbookType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         ' Declared with the generic object type, so no typed collection resolver is tied to this
         ' result.
         Return ObjectType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.customdocumentproperties"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "customdocumentproperties"
      End Get
   End Property
#End Region

#Region "action_workbook_customdocumentproperties"
   Public Class action_workbook_customdocumentproperties
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' Matches only on the workbook type id of the previous element's result.
         If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         Dim prev As Object = accessor.prev.result.Obj
         ' This is a late-bound read on Object; it has no assignment branch, so Execute always
         ' performs a read.
         Dim o As Object = prev.CustomDocumentProperties
         accessor.result = ObjectType.Result(o)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class
#End Region
End Class
