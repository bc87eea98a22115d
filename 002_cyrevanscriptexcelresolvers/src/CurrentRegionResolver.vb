' Lets a script take the CurrentRegion of an Excel range and keep working with it as a range. The
' resolver derives from the collection base and registers one action, and it reports range as both
' its subject type and its result type. CanHandle matches a preceding range result. Execute then
' reads the property by late binding and wraps the returned object as a range result, so it can
' feed the next range member in a chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CurrentRegionResolver
  Inherits AbstractExcelCollectionResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_range_currentregion(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CurrentRegion"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelRangeType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return ExcelRangeType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.currentregion"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "currentregion"
      End Get
   End Property
#End Region

#Region "action_range_currentregion"
   Public Class action_range_currentregion
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         ' The subject and result type ids are the same, which allows chained access such as a
         ' region of a region.
         MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         Dim prev As Object = accessor.prev.result.Obj
         ' This is a late-bound read on Object; a wrapped object without CurrentRegion throws at
         ' run time instead of returning Nothing.
         Dim o As Object = prev.CurrentRegion
         accessor.result = ExcelRangeType.Result(o)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class
#End Region
End Class
