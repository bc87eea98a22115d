' Lets a script read the CustomSubtotalFunction of an Excel pivot cell as a consolidation-function
' value. The exported resolver registers one action, and that action's CanHandle accepts only a
' preceding pivot cell result. Execute reads the property by late binding, wraps the value with
' the consolidation-function type, marks the accessor resolved, and returns that result. Because
' there is no assignment branch, Execute always reads the property.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CustomSubtotalFunctionResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_pivotcell_customsubtotalfunction(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CustomSubtotalFunction"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelPivotCellType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         ' The declared result type is the consolidation-function type, which matches the wrapper
         ' applied in Execute.
         Return ExcelXlConsolidationFunctionType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.customsubtotalfunction"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "customsubtotalfunction"
      End Get
   End Property
#End Region

#Region "action_pivotcell_customsubtotalfunction"
   Public Class action_pivotcell_customsubtotalfunction
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelXlConsolidationFunctionType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' The decision rests only on the previous result's type id being the pivot cell type.
         If (accessor.prev.result.TypeId = ExcelPivotCellType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         Dim prev As Object = accessor.prev.result.Obj
         ' This is a late-bound read on Object; if the wrapped pivot cell does not expose this
         ' member, the call throws at run time.
         Dim o As Object = prev.CustomSubtotalFunction
         accessor.result = ExcelXlConsolidationFunctionType.Result(o)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class
#End Region
End Class
