' Lets a script reach a worksheet's CustomProperties as a typed custom-properties value. The
' resolver derives from the collection base and registers a single action. That action declares
' the worksheet type as its subject and the custom-properties type as its result. CanHandle
' matches a preceding worksheet. Execute reads the property by late binding and wraps it with the
' custom-properties type, so resolvers registered for that type can act on the next element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CustomPropertiesResolver
  Inherits AbstractExcelCollectionResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_worksheet_customproperties(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CustomProperties"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelWorksheetType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         ' The result type is the custom-properties type and not the generic object type, and
         ' Execute wraps its value with this same type.
         Return ExcelCustomPropertiesType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.customproperties"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "customproperties"
      End Get
   End Property
#End Region

#Region "action_worksheet_customproperties"
   Public Class action_worksheet_customproperties
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelCustomPropertiesType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' Matches only when the previous element resolved to a worksheet.
         If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         Dim prev As Object = accessor.prev.result.Obj
         ' This is a late-bound read on the wrapped worksheet; there is no assignment path.
         Dim o As Object = prev.CustomProperties
         accessor.result = ExcelCustomPropertiesType.Result(o)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class
#End Region
End Class
