' Lets scripts read and assign the CustomOrder of an Excel sort field. The exported resolver
' registers one action, and that action is matched against a preceding sort field result. Execute
' checks accessor.isSettingValue. For a write, it passes the quote-stripped AnyVal to the
' late-bound property and keeps the sort field as the result. For a read, it wraps the property's
' value as a generic object result. Either way the accessor is flagged as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CustomOrderResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_sortfield_customorder(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CustomOrder"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelSortFieldType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         ' The object result type fits a read whose value has no specific script type here.
         Return ObjectType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.customorder"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "customorder"
      End Get
   End Property
#End Region

#Region "action_sortfield_customorder"
   Public Class action_sortfield_customorder
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' Declines any subject except a preceding sort field.
         If (accessor.prev.result.TypeId = ExcelSortFieldType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         If (accessor.isSettingValue) Then 'setting value
            ' Assignment takes AnyVal through ScriptUtils.UndoubleQuotes and passes it on as a
            ' string.
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
            Dim prev As Object = accessor.prev.result.Obj
            prev.CustomOrder = val
            ' Returning the earlier result makes an assignment evaluate to the sort field itself,
            ' which lets the chain continue on it.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim prev As Object = accessor.prev.result.Obj
            Dim o As Object = prev.CustomOrder
            accessor.result = ObjectType.Result(o)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
#End Region
End Class
